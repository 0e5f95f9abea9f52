' Form that wraps the CtrlLanguage1 control and relays its requests to the owner through events.
' Handlers fill a list passed ByRef, and could also replace it. On Load the owner supplies the
' initial language list. A download request from the control is forwarded the same way. A chosen
' language is passed on, and then the form closes.
Imports CtrlLanguage

Public Class frmLanguage
    Private Sub CtrlLanguage1_DownloadLanguageFiles() Handles CtrlLanguage1.DownloadLanguageFiles

        Dim aList As New List(Of String)

        RaiseEvent DownloadLanguageFiles(aList)
        ' An empty result leaves the control's current list in place, whereas Load assigns the
        ' list even when empty.
        If aList.Count > 0 Then
            CtrlLanguage1.LanguageList = aList
        End If

    End Sub

    Private Sub CtrlLanguage1_SelectLanguage(ByVal strLanguage As String) Handles CtrlLanguage1.SelectLanguage

        RaiseEvent SelectLanguage(strLanguage)
        ' The event is raised before Close, so handlers run while the form is still open.
        Me.Close()

    End Sub

    Public WriteOnly Property ProgressbarMaximum As Integer
        Set(ByVal value As Integer)
            Me.CtrlLanguage1.ProgressBarMaximum = value
        End Set
    End Property

    Public WriteOnly Property ProgressbarValue As Integer
        Set(ByVal value As Integer)
            Me.CtrlLanguage1.ProgressBarValue = value
        End Set
    End Property

    Public WriteOnly Property ProgressbarVisibility As Boolean
        Set(ByVal value As Boolean)
            Me.CtrlLanguage1.ProgressBarVisible = value
        End Set
    End Property


    Public Sub New()

        InitializeComponent()

    End Sub

    Public Delegate Sub InitializeLanguageListEventHandler(ByRef aList As List(Of String))
    Public Event InitializeLanguageList As InitializeLanguageListEventHandler

    Public Delegate Sub DownloadLanguageFilesEventHandler(ByRef aList As List(Of String))
    Public Event DownloadLanguageFiles As DownloadLanguageFilesEventHandler

    Public Delegate Sub SelectLanguageEventHandler(ByVal strLanguage As String)
    Public Event SelectLanguage As SelectLanguageEventHandler

    Private Sub frmLanguage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim aList As New List(Of String)

        RaiseEvent InitializeLanguageList(aList)
        CtrlLanguage1.LanguageList = aList

    End Sub
End Class
