' A user control that lists progress rows in a one-column grid and draws each row as a filled bar
' with a caption and a percentage. The control stores no row data itself: every count, read, add,
' update and clear is raised as a DataColl_ event, so the host must handle these events and keep
' the RowData collection. The grid is rebuilt or partly refreshed from that collection. AddEntry
' appends rows, and UpdateEntry, IncrementEntry and IncrementEntryDelayed change values and
' repaint dirty rows. When a row reaches exactly 100, PageFinished is raised, and DocumentFinished
' and AllFinished follow according to the row's page flags.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Public Class ProgressBarList

        Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' iPageType is a bit mask: 2 marks the last page of a document, 4 the last page of the last
    ''' document, 8 the first page. For example, 10 sets both bLastPageOfDocument and
    ''' bFirstPageOfDocument. The colors are copied now, so a later SetForeColor only affects rows
    ''' added after it. Pass bRefreshView False for bulk adds and call RefreshView(True) once at the
    ''' end, because each rebuild clears and re-adds every grid row.
    ''' </summary>
    Public Sub AddEntry(strDocID As String, strText As String, iValue As Integer, iPageType As Integer, Optional bRefreshView As Boolean = True)

      Dim aRowData As RowData = Nothing
      aRowData.text = strText
      aRowData.value = iValue
      aRowData.DocID = strDocID
      aRowData.bFirstPageOfDocument = False
      aRowData.bLastPageOfDocument = False
      aRowData.bLastPageOfLastDocument = False
      If ((iPageType And 2) = 2) Then
        aRowData.bLastPageOfDocument = True
      End If
      If ((iPageType And 4) = 4) Then
        aRowData.bLastPageOfLastDocument = True
      End If
      If ((iPageType And 8) = 8) Then
        aRowData.bFirstPageOfDocument = True
      End If
      ' A dirty row is pushed to the grid by the next incremental RefreshView.
      aRowData.Dirty = True
      aRowData.ForeColor = m_ForeColor
      aRowData.ForeColor2 = m_ForeColor2

      AddDataCollValue(aRowData)

      If bRefreshView Then
        RefreshView(True)
      End If

    End Sub

#Region "DataCollEvents"

    ''' <summary>
    ''' This is a value type, so a copy read through DataColl_GetValue must be sent back through
    ''' DataColl_UpdateValue for any change to persist. value is a percentage from 0 to 100.
    ''' </summary>
    Public Structure RowData
      Public value As Integer
      Public text As String
      Public DocID As String
      Public bLastPageOfDocument As Boolean
      Public bFirstPageOfDocument As Boolean
      Public bLastPageOfLastDocument As Boolean
      Public Dirty As Boolean
      Public ForeColor As Color
      Public ForeColor2 As Color
    End Structure

    'this event is fired when we need to fetch data from the collection in our dll
    Public Event DataColl_GetCount(ByRef iCount As Integer)
    Public Event DataColl_Clear()
    ''' <summary>
    ''' The handler must fill aRowData ByRef, otherwise callers keep the default structure they
    ''' passed in.
    ''' </summary>
    Public Event DataColl_GetValue(iIndex As Integer, ByRef aRowData As RowData)
    Public Event DataColl_UpdateValue(iIndex As Integer, ByRef aRowData As ProgressBarList.RowData)
    Public Event DataColl_AddValue(aRowData As ProgressBarList.RowData)

    'Usercontrol ProgrBar raised events
    Public Event PageFinished(iIndex As Integer, iTotalPages As Integer)
    Public Event DocumentFinished(iTotalDocumentCount As Integer)
    Public Event AllFinished()


#Region "EventProxy"
    ''' <summary>
    ''' With no handler attached the count stays 0, so every bounds check and loop in the control
    ''' treats the list as empty.
    ''' </summary>
    Private Function GetDataCollCount() As Integer

      Dim iCount As Integer = 0
      RaiseEvent DataColl_GetCount(iCount)
      Return (iCount)

    End Function

    Private Sub GetDataCollValue(iIndex As Integer, ByRef aRowData As RowData)
      RaiseEvent DataColl_GetValue(iIndex, aRowData)
    End Sub

    Private Sub AddDataCollValue(aRowData As RowData)
      RaiseEvent DataColl_AddValue(aRowData)
    End Sub

    Private Sub UpdateDataCollValue(iIndex As Integer, aRowData As RowData)
      RaiseEvent DataColl_UpdateValue(iIndex, aRowData)
    End Sub

    Private Sub ClearDataColl()
      RaiseEvent DataColl_Clear()
    End Sub

#End Region

#End Region

    Public Sub UpdateEntry(iIndex As Integer, iValue As Integer)

      ' Values above 100 are rejected rather than clamped, so an overshooting step such as 98 + 5
      ' = 103 leaves the row unchanged.
      If iIndex < GetDataCollCount() AndAlso iValue <= 100 Then
        Dim aRowData As RowData = Nothing

        GetDataCollValue(iIndex, aRowData)
        aRowData.value = Math.Min(iValue, 100)
        aRowData.Dirty = True
        UpdateDataCollValue(iIndex, aRowData)

        ' The incremental refresh writes only dirty rows, this one included, into the grid and
        ' clears their Dirty flag in the collection.
        RefreshView()

        ' The finish events fire only when the value lands exactly on 100.
        If iValue = 100 Then
          RaiseEvent PageFinished(iIndex, GetDataCollCount())
          ' A finished row is shown in bold.
          Dim fFont As New Font(DataGridView1.Font, FontStyle.Bold)
          DataGridView1.Rows(iIndex).DefaultCellStyle.Font = fFont
          If aRowData.bLastPageOfDocument Then
            ' The argument is the number of distinct DocIDs in the whole list, not the number of
            ' finished documents. AllFinished is nested here, so a row must also be flagged as the
            ' last page of its document for it to fire.
            RaiseEvent DocumentFinished(GetDocumentCount())
            If aRowData.bLastPageOfLastDocument Then
              RaiseEvent AllFinished()
            End If
          End If
        End If


      End If

    End Sub

    ''' <summary>
    ''' These counters for IncrementEntryDelayed are shared by all rows, so calls on different rows
    ''' in the same value band advance the same counter.
    ''' </summary>
    Private m_CountDots_brIdle As Integer
    Private m_CountDots_brWait As Integer
    Private m_CountDots_brPrepare As Integer
    Private m_CountDots_brAnalyse As Integer

    ''' <summary>
    ''' The value advances only while below 100. It goes through UpdateEntry, so a step that would
    ''' pass 100 is dropped.
    ''' </summary>
    Public Sub IncrementEntry(iIndex As Integer, Optional iStep As Integer = 1)

      If iIndex < GetDataCollCount() Then
        Dim aRowData As RowData = Nothing

        GetDataCollValue(iIndex, aRowData)
        Dim LastValue As Integer = aRowData.value

        If LastValue < 100 Then
          UpdateEntry(iIndex, LastValue + iStep)
        End If

      End If

    End Sub

    ''' <summary>
    ''' Progress slows as the value rises. From 61 to 69 it takes 5 calls to advance once: the
    ''' counter runs 1 to 4, then the fifth call forwards and resets it. From 70 to 80 it takes 11
    ''' calls, from 81 to 90 21, and from 91 to 98 41. At 99 it never advances, so reaching 100
    ''' needs UpdateEntry(iIndex, 100). At 60 or below every call advances.
    ''' </summary>
    Public Sub IncrementEntryDelayed(iIndex As Integer, Optional iStep As Integer = 1)

      If iIndex < GetDataCollCount() Then

        Dim aRowData As RowData = Nothing
        GetDataCollValue(iIndex, aRowData)


        Dim bForward As Boolean
        Dim LastValue As Integer = aRowData.value

        bForward = False
        If LastValue > 60 And LastValue < 70 Then
          If (m_CountDots_brPrepare < 4) Then
            m_CountDots_brPrepare += 1
          Else
            bForward = True
            m_CountDots_brPrepare = 0
          End If

        ElseIf LastValue >= 70 And LastValue <= 80 Then
          If (m_CountDots_brIdle < 10) Then
            m_CountDots_brIdle += 1
          Else
            bForward = True
            m_CountDots_brIdle = 0
          End If

        ElseIf LastValue > 80 And LastValue <= 90 Then
          If (m_CountDots_brWait < 20) Then
            m_CountDots_brWait += 1
          Else
            bForward = True
            m_CountDots_brWait = 0
          End If

        ElseIf LastValue > 90 And LastValue < 99 Then
          If (m_CountDots_brAnalyse < 40) Then
            m_CountDots_brAnalyse += 1
          Else
            bForward = True
            m_CountDots_brAnalyse = 0

          End If
        ElseIf LastValue = 99 Then
          bForward = False
        Else
          ' This branch also catches 100 and above, where IncrementEntry then does nothing.
          bForward = True
        End If

        If bForward Then
          IncrementEntry(iIndex, iStep)
        End If

      End If
    End Sub

    ''' <summary>
    ''' Returns -1 for an index at or past the row count.
    ''' </summary>
    Public Function GetValue(iIndex As Integer) As Integer

      If iIndex < GetDataCollCount() Then
        Dim aRowData As RowData = Nothing
        GetDataCollValue(iIndex, aRowData)

        Return aRowData.value
      End If

      Return -1
    End Function

    Public Function GetRowCount() As Integer
      Return GetDataCollCount()
    End Function

    ''' <summary>
    ''' Counts distinct DocIDs by a linear Contains search over all rows. All rows whose DocID is
    ''' Nothing count together as one document.
    ''' </summary>
    Public Function GetDocumentCount() As Integer

      Dim a_DocIDs As New List(Of String)

      For i As Integer = 0 To GetDataCollCount() - 1
        Dim arRowData As New RowData
        GetDataCollValue(i, arRowData)
        Dim strDocID As String = arRowData.DocID
        If Not a_DocIDs.Contains(strDocID) Then
          a_DocIDs.Add(strDocID)
        End If
      Next

      Return a_DocIDs.Count
    End Function

    ''' <summary>
    ''' Clears both the host collection and the grid rows. The progress column stays until the next
    ''' rebuild.
    ''' </summary>
    Public Sub Reset()
      ClearDataColl()
      DataGridView1.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Counts the rows whose DocID equals strDocID, scanning the whole collection.
    ''' </summary>
    Private Function GetPageCountForDocument(strDocID As String) As Integer
      'Find all Pages for DocID
      Dim iPageCount As Integer = 0
      For i As Integer = 0 To GetDataCollCount() - 1
        Dim aRowData As New RowData
        GetDataCollValue(i, aRowData)
        If strDocID = aRowData.DocID Then
          iPageCount += 1
        End If
      Next

      Return iPageCount
    End Function

    ''' <summary>
    ''' Returns the first row still below 100, or -1 when the list is empty or every row is
    ''' finished.
    ''' </summary>
    Public Function GetCurrentPageIndex() As Integer
      Dim iPageIndex As Integer = -1

      For i As Integer = 0 To GetDataCollCount() - 1
        Dim aRowData As New RowData
        GetDataCollValue(i, aRowData)
        If aRowData.value < 100 Then
          iPageIndex = i
          Exit For
        End If
      Next

      Return iPageIndex
    End Function


    ''' <summary>
    ''' A rebuild recreates the column and all rows from the collection. Without it, grid rows are
    ''' written by index, which relies on the grid having at least as many rows as the collection.
    ''' </summary>
    Public Sub RefreshView(Optional bRebuildView As Boolean = False)

      If bRebuildView Then

        Me.SuspendLayout()
        Dim aProgressColumn As DataGridViewColumn = New DataGridViewProgressColumn()
        DataGridView1.RowTemplate.DefaultCellStyle.SelectionBackColor = Color.LightGray
        DataGridView1.Rows.Clear()
        DataGridView1.Columns.Clear()
        DataGridView1.Columns.Add(aProgressColumn)
        DataGridView1.ColumnCount = 1

        For iIndex As Integer = 0 To GetDataCollCount() - 1
          Dim aRowData As RowData = Nothing
          GetDataCollValue(iIndex, aRowData)
          aRowData.Dirty = False
          ' The whole RowData is stored as the cell's value object, which is why Paint casts value
          ' back to RowData.
          DataGridView1.Rows.Add(aRowData)
        Next
        Me.ResumeLayout()

      Else

        For iIndex As Integer = 0 To GetDataCollCount() - 1
          Dim aRowData As RowData = Nothing
          GetDataCollValue(iIndex, aRowData)
          If (aRowData.Dirty) Then
            aRowData.Dirty = False
            ' Writing Dirty = False back keeps the row from being pushed again on the next
            ' refresh.
            UpdateDataCollValue(iIndex, aRowData)
            DataGridView1.Rows(iIndex).SetValues(aRowData)
            ' Forces the cell to repaint with the new value.
            DataGridView1.UpdateCellValue(0, iIndex)
          End If
        Next
      End If

    End Sub

    Public Sub New()

      ' This call is required by the designer.
      InitializeComponent()

      ' Add any initialization after the InitializeComponent() call.
      m_ForeColor = Color.Green
      ' Defaults give a green bar with a white gradient overlay.
      m_ForeColor2 = Color.White
    End Sub

    ''' <summary>
    ''' Clears every selection, then selects iIndex if it is in range. For an index above 3, each
    ''' call scrolls down one row, which suits rows selected one after another.
    ''' </summary>
    Public Sub SelectRow(iIndex As Integer)

      For i As Integer = 0 To DataGridView1.Rows.Count - 1
        DataGridView1.Rows(i).Selected = False
      Next

      If iIndex < DataGridView1.Rows.Count Then
        DataGridView1.Rows(iIndex).Selected = True
      End If
      If iIndex > 3 Then
        DataGridView1.FirstDisplayedScrollingRowIndex = DataGridView1.FirstDisplayedScrollingRowIndex + 1
      End If
    End Sub

    Private m_ForeColor As Color
    Private m_ForeColor2 As Color

    Public Sub SetForeColor(aColor As Color)
      m_ForeColor = aColor
    End Sub

    Public Sub SetForeColor2(aColor As Color)
      m_ForeColor2 = aColor
    End Sub


    Private Class DataGridViewProgressColumn

      Inherits DataGridViewImageColumn

      Public Sub New()
        ' Every row added to this column gets a DataGridViewProgressCell.
        CellTemplate = New DataGridViewProgressCell()
      End Sub
    End Class


    Private Class DataGridViewProgressCell

      Inherits DataGridViewImageCell
      Public Sub New()
        Me.ValueType = Type.GetType("Integer")
        m_DrawColor = Color.FromArgb(255, Color.Green)
      End Sub

      Private m_DrawColor As Color

      Protected Overrides Function GetFormattedValue(value As Object, rowIndex As Integer, ByRef cellStyle As DataGridViewCellStyle,
                                                     valueTypeConverter As TypeConverter, formattedValueTypeConverter As TypeConverter,
                                                     context As DataGridViewDataErrorContexts) As Object

        ' A single blank 1x1 bitmap, kept across calls by Static, is returned so the base image
        ' cell has nothing visible to draw and never treats the RowData value as an image.
        Static bmpBlank As Bitmap = New Bitmap(1, 1, Imaging.PixelFormat.Format32bppArgb)

        Return bmpBlank
      End Function


      Protected Overrides Sub Paint(g As Graphics, clipBounds As Rectangle, cellBounds As Rectangle, rowIndex As Integer,
                                    cellState As DataGridViewElementStates, value As Object, formattedValue As Object, errorText As String,
                                    cellStyle As DataGridViewCellStyle, advancedBorderStyle As DataGridViewAdvancedBorderStyle,
                                    paintParts As DataGridViewPaintParts)

        ' A Nothing value paints as a default RowData with value 0.
        Dim aRowData As RowData = If(value Is Nothing, Nothing, DirectCast(value, RowData))
        Dim iValue As Integer = aRowData.value
        m_DrawColor = aRowData.ForeColor

        ' VB's / is floating division, so a value of 45 gives 0.45.
        Dim sngFillFraction As Single = CSng((iValue / 100))
        cellStyle.BackColor = Color.White


        Dim brOverall As Brush = New SolidBrush(m_DrawColor)
        Dim brOverallForeColor As Brush = New SolidBrush(cellStyle.ForeColor)


        ' The base class paints background and borders first, and the bar is drawn over them.
        MyBase.Paint(g, clipBounds, cellBounds, rowIndex, cellState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, paintParts)

        ' The fraction is negative only for a negative value, and then only the percentage text is
        ' drawn.
        If (sngFillFraction >= 0) Then

          ' The gradient spans the whole cell, fading from alpha 240 to 60 of ForeColor2, so its
          ' fade is fixed to the cell, not to the filled length.
          Dim DrawArea As New LinearGradientBrush(cellBounds, Color.FromArgb(240, aRowData.ForeColor2), Color.FromArgb(60, aRowData.ForeColor2), LinearGradientMode.Horizontal)

          'Background  without Line behind Text anyway
          g.FillRectangle(New SolidBrush(m_DrawColor), cellBounds.X + 2, cellBounds.Y + 2, Convert.ToInt32((sngFillFraction * cellBounds.Width) - 4), cellBounds.Height - 4)

          ' The overlay width is the fraction of the inner width. For a 204 px cell at 50%, it is
          ' CInt(0.5 * 200) = 100 px, while the solid fill above is 0.5 * 204 - 4 = 98 px.
          g.FillRectangle(DrawArea, New Rectangle(cellBounds.X + 2, cellBounds.Y + 2, CInt(sngFillFraction * (cellBounds.Width - 4)), cellBounds.Height - 4))

          'Text-Layout  
          Dim sf As New StringFormat With {.Alignment = StringAlignment.Far, .LineAlignment = StringAlignment.Center}
          ' sf right-aligns the percentage, and sf2 left-aligns the caption in the same bounds.
          Dim sf2 As New StringFormat With {.Alignment = StringAlignment.Near, .LineAlignment = StringAlignment.Center}

          ' Pages after the first of a document are indented by five spaces, so they appear
          ' grouped under their first page.
          If Not aRowData.bFirstPageOfDocument Then
            g.DrawString(Space(5) & aRowData.text, cellStyle.Font, brOverallForeColor, cellBounds, sf2)
          Else
            g.DrawString(aRowData.text, cellStyle.Font, brOverallForeColor, cellBounds, sf2)
          End If
          g.DrawString(iValue.ToString() & " %", cellStyle.Font, brOverallForeColor, cellBounds, sf)

          'dispose allocated ressources
          DrawArea.Dispose()

        ElseIf (DataGridView.CurrentCell IsNot Nothing) AndAlso DataGridView.CurrentCell.RowIndex = rowIndex Then
          ' The current row's text uses the selection fore color.
          g.DrawString(iValue.ToString() & " %", cellStyle.Font, New SolidBrush(cellStyle.SelectionForeColor), cellBounds.X + 6, cellBounds.Y + 2)
        Else
          g.DrawString(iValue.ToString() & " %", cellStyle.Font, brOverallForeColor, cellBounds.X + 6, cellBounds.Y + 2)
        End If

      End Sub

    End Class


End Class
