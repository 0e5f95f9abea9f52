''' <summary>
''' Wraps ProgressBarList1 and re-raises each control event handled here as a same-named event of
''' this form with the same arguments. Because the DataColl_GetCount, GetValue and UpdateValue
''' arguments are ByRef, whatever a handler of the form's event assigns flows back to the control.
''' After re-raising PageFinished, it selects row iIndex + 1, so finishing index 2 selects row 3.
''' The public methods forward to the control, using a step of 1 for increments and True as
''' AddEntry's last argument. A negative index in UpdateEntry or IncrementEntryDelayed means the
''' control's current page index. Only IncrementEntryDelayed skips the call when that index is also
''' negative.
''' </summary>
Public Class frmProgressbarList

    Private Sub ProgressBarList1_DataColl_AddValue(ByVal aRowData As DalriDex.ProgressBarList.RowData) Handles ProgressBarList1.DataColl_AddValue
        RaiseEvent DataColl_AddValue(aRowData)
    End Sub

    Private Sub ProgressBarList1_DataColl_Clear() Handles ProgressBarList1.DataColl_Clear
        RaiseEvent DataColl_Clear()
    End Sub

    Private Sub ProgressBarList1_DataColl_GetCount(ByRef iCount As Integer) Handles ProgressBarList1.DataColl_GetCount
        RaiseEvent DataColl_GetCount(iCount)
    End Sub

    Private Sub ProgressBarList1_DataColl_GetValue(ByVal iIndex As Integer, ByRef aRowData As DalriDex.ProgressBarList.RowData) Handles ProgressBarList1.DataColl_GetValue
        RaiseEvent DataColl_GetValue(iIndex, aRowData)
    End Sub

    Private Sub ProgressBarList1_DataColl_UpdateValue(ByVal iIndex As Integer, ByRef aRowData As DalriDex.ProgressBarList.RowData) Handles ProgressBarList1.DataColl_UpdateValue
        RaiseEvent DataColl_UpdateValue(iIndex, aRowData)
    End Sub

    Private Sub ProgressBarList1_DocumentFinished(ByVal iTotalDocumentCount As Integer) Handles ProgressBarList1.DocumentFinished
        RaiseEvent DocumentFinished(iTotalDocumentCount)
    End Sub

    Private Sub ProgressBarList1_PageFinished(ByVal iIndex As Integer, ByVal iTotalPages As Integer) Handles ProgressBarList1.PageFinished
        RaiseEvent PageFinished(iIndex, iTotalPages)

        ProgressBarList1.SelectRow(iIndex + 1)
    End Sub

    Private Sub ProgressBarList1_AllFinished() Handles ProgressBarList1.AllFinished
        RaiseEvent AllFinished()
    End Sub

    Public Sub AddEntry(ByVal strDocID As String, ByVal strText As String, ByVal iValue As Integer, ByVal iPageType As Integer)
        ProgressBarList1.AddEntry(strDocID, strText, iValue, iPageType, True)
    End Sub

    Public Sub UpdateEntry(ByVal iIndex As Integer, ByVal iValue As Integer)
        If (iIndex >= 0) Then
            ProgressBarList1.UpdateEntry(iIndex, iValue)
        Else
            Dim iCurrentIndex As Integer
            iCurrentIndex = ProgressBarList1.GetCurrentPageIndex()
            ProgressBarList1.UpdateEntry(iCurrentIndex, iValue)
        End If
    End Sub

    Public Sub IncrementEntryDelayed(Optional ByVal iIndex As Integer = -1)
        If (iIndex >= 0) Then
            ProgressBarList1.IncrementEntryDelayed(iIndex, 1)
        Else
            Dim iCurrentIndex As Integer
            iCurrentIndex = ProgressBarList1.GetCurrentPageIndex()
            If (iCurrentIndex >= 0) Then
                ProgressBarList1.IncrementEntryDelayed(iCurrentIndex, 1)
            End If
        End If
    End Sub

    Public Sub IncrementEntry(ByVal iIndex As Integer)
        ProgressBarList1.IncrementEntry(iIndex, 1)
    End Sub

    Public Event AllFinished()
    Public Event DataColl_AddValue(ByVal aRowData As DalriDex.ProgressBarList.RowData)
    Public Event DataColl_Clear()
    Public Event DataColl_GetCount(ByRef iCount As Integer)
    Public Event DataColl_GetValue(ByVal iIndex As Integer, ByRef aRowData As DalriDex.ProgressBarList.RowData)
    Public Event DataColl_UpdateValue(ByVal iIndex As Integer, ByRef aRowData As DalriDex.ProgressBarList.RowData)
    Public Event DocumentFinished(ByVal iTotalDocumentcount As Integer)
    Public Event PageFinished(ByVal iIndex As Integer, ByVal iTotalPages As Integer)
End Class
