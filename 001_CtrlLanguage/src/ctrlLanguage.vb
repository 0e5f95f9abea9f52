''' <summary>
''' A user control that offers a list of language names and raises SelectLanguage with the chosen
''' name when its button is clicked, or DownloadLanguageFiles when its link label is clicked. Four
''' caption properties store their text and copy it into four labels, and LabelFont sets one font on
''' all four labels. DialogStyle rearranges the button, link label and column widths between two
''' layouts. LanguageList refills the list box while m_bLockEvents is set, and the button is enabled
''' only while exactly one item is selected. The progress-bar properties let the host show download
''' progress inside the control.
''' </summary>
Public Class CtrlLanguage

#Region "variables"

    Private m_strLeftTopLanguageText As String
    Private m_strRightTopLanguageText As String
    Private m_strLeftBottomLanguageText As String
    Private m_strRightBottomLanguageText As String
    ''' <summary>
    ''' Backing value for DialogStyle; only 0 and 1 change the layout, and any other value is stored
    ''' but leaves the layout as it was.
    ''' </summary>
    Private m_iDialogStyle As Integer
    Private m_lstLanguages As List(Of String)

#End Region

#Region "DECLARATION (WITHEVENTS IS NOT SUFFICIENT)"

    ''' <summary>
    ''' True only while LanguageList refills the list box; Button1_Click returns at once while it is
    ''' set.
    ''' </summary>
    Private m_bLockEvents As Boolean

#End Region

#Region "eventhandler"

    Public Event DownloadLanguageFiles()
    Public Event SelectLanguage(ByVal strLanguage As String)

#End Region

#Region "constructor"

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        LeftTopLanguageText = "deutsch"
        RightTopLanguageText = "français"
        LeftBottomLanguageText = "english"
        RightBottomLanguageText = "español"
        m_bLockEvents = False
        ' Applies the style 0 layout at construction.
        DialogStyle = 0

        ' Stays disabled until the list box has exactly one selected item.
        Button1.Enabled = False

        ProgressBar1.Visible = False

    End Sub

#End Region

#Region "properties"

    Public Property LeftTopLanguageText() As String
        Get
            Return m_strLeftTopLanguageText
        End Get
        Set(ByVal value As String)
            m_strLeftTopLanguageText = value
            Label_German.Text = value
        End Set
    End Property

    Public Property RightTopLanguageText() As String
        Get
            Return m_strRightTopLanguageText
        End Get
        Set(ByVal value As String)
            m_strRightTopLanguageText = value
            Label_France.Text = value
        End Set
    End Property

    Public Property LeftBottomLanguageText() As String
        Get
            Return m_strLeftBottomLanguageText
        End Get
        Set(ByVal value As String)
            m_strLeftBottomLanguageText = value
            Label_GreatBritain.Text = value
        End Set
    End Property

    Public Property RightBottomLanguageText() As String
        Get
            Return m_strRightBottomLanguageText
        End Get
        Set(ByVal value As String)
            m_strRightBottomLanguageText = value
            Label_Spain.Text = value
        End Set
    End Property

    Public Property LabelFont() As Font
        Get
            ' Reads the font from one label only, so the value matches the other three only while
            ' they are set through this property.
            Return Label_German.Font
        End Get
        Set(ByVal value As Font)
            Label_German.Font = value
            Label_GreatBritain.Font = value
            Label_France.Font = value
            Label_Spain.Font = value
        End Set
    End Property

    Public Property DialogStyle() As Integer
        Get
            Return m_iDialogStyle
        End Get
        Set(ByVal value As Integer)
            m_iDialogStyle = value

            ' Style 0 gives two 50% columns with the third at width 0 and puts the button and link
            ' in column 1, rows 2 and 3, each 50 high. Style 1 gives three 33% columns, moves the
            ' button and link to column 2, rows 0 and 1, and sets rows 2 and 3 to height 0.
            Select Case value
                Case 0
                    TableLayoutPanel1.Anchor = AnchorStyles.None
                    TableLayoutPanel2.ColumnStyles(0).SizeType = SizeType.Percent
                    TableLayoutPanel2.ColumnStyles(1).SizeType = SizeType.Percent
                    TableLayoutPanel2.ColumnStyles(2).SizeType = SizeType.Percent
                    TableLayoutPanel2.ColumnStyles(0).Width = 50
                    TableLayoutPanel2.ColumnStyles(1).Width = 50
                    TableLayoutPanel2.ColumnStyles(2).Width = 0

                    ' Adding a control that is already in the panel moves it to the given column
                    ' and row.
                    TableLayoutPanel2.Controls.Add(Button1, 1, 2)
                    TableLayoutPanel2.Controls.Add(LinkLabel1, 1, 3)
                    TableLayoutPanel2.RowStyles(2).Height = 50
                    TableLayoutPanel2.RowStyles(3).Height = 50
                    ListBox1.Margin = New Padding(30)
                    LinkLabel1.Dock = DockStyle.Fill
                    Button1.Anchor = AnchorStyles.None

                Case 1
                    TableLayoutPanel1.Anchor = AnchorStyles.Right
                    TableLayoutPanel2.ColumnStyles(0).SizeType = SizeType.Percent
                    TableLayoutPanel2.ColumnStyles(1).SizeType = SizeType.Percent
                    TableLayoutPanel2.ColumnStyles(2).SizeType = SizeType.Percent
                    TableLayoutPanel2.ColumnStyles(0).Width = 33
                    TableLayoutPanel2.ColumnStyles(1).Width = 33
                    TableLayoutPanel2.ColumnStyles(2).Width = 33

                    TableLayoutPanel2.Controls.Add(Button1, 2, 0)
                    TableLayoutPanel2.Controls.Add(LinkLabel1, 2, 1)
                    TableLayoutPanel2.RowStyles(2).Height = 0
                    TableLayoutPanel2.RowStyles(3).Height = 0
                    LinkLabel1.Dock = DockStyle.Left
                    ListBox1.Margin = New Padding(3)
                    Button1.Anchor = AnchorStyles.Left
            End Select
        End Set
    End Property

    Public Property LanguageList() As List(Of String)
        Get
            Return m_lstLanguages
        End Get
        Set(ByVal value As List(Of String))
            m_bLockEvents = True

            ' A Nothing or empty list is ignored, so the stored list and the shown items stay as
            ' they were.
            If Not value Is Nothing AndAlso value.Count > 0 Then
                m_lstLanguages = value

                ' After the items are cleared nothing is selected, so the button is disabled to
                ' match.
                ListBox1.Items.Clear()
                ListBox1.SelectedIndices.Clear()
                Button1.Enabled = False

                For Each strLanguage As String In value
                    ListBox1.Items.Add(strLanguage)
                Next
            End If

            ' Released whether or not the list was accepted.
            m_bLockEvents = False
        End Set
    End Property

    Public Property ProgressBarVisible() As Boolean
        Get
            Return ProgressBar1.Visible
        End Get
        Set(ByVal value As Boolean)
            ProgressBar1.Visible = value
        End Set
    End Property

    Public WriteOnly Property ProgressBarMaximum() As Integer
        Set(ByVal value As Integer)
            ProgressBar1.Maximum = value
            ' Refreshing repaints at once, so the change shows even while the caller keeps the UI
            ' thread busy.
            ProgressBar1.Refresh()

            Me.Refresh()
        End Set
    End Property

    Public WriteOnly Property ProgressBarValue() As Integer
        Set(ByVal value As Integer)
            ' A value above Maximum is ignored rather than applied.
            If value <= ProgressBar1.Maximum Then
                ProgressBar1.Value = value
                ProgressBar1.Refresh()

                Me.Refresh()
            End If
        End Set
    End Property

#End Region

#Region "methods"

#End Region

#Region "eventhandling"

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If m_bLockEvents Then
            Exit Sub
        End If


        ' Raises the event only when exactly one item is selected, and CStr turns that item into
        ' the string passed on.
        If ListBox1.SelectedItems.Count = 1 Then
            RaiseEvent SelectLanguage(CStr(ListBox1.SelectedItem))
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' RaiseEvent returns only after every handler has run, so the wait cursor is shown for the
        ' whole download.
        Me.Cursor = Cursors.WaitCursor

        RaiseEvent DownloadLanguageFiles()

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        ' With no selection or more than one selected item, the button is disabled.
        If ListBox1.SelectedItems.Count = 1 Then
            Button1.Enabled = True
        Else
            Button1.Enabled = False
        End If
    End Sub

    Private Sub TableLayoutPanel1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles TableLayoutPanel1.Resize
        Panel1.Dock = DockStyle.Right
        ' Each panel is docked to one side and made 1.5 times as wide as it is high, so a height
        ' of 40 gives a width of 60.
        Panel1.Width = CInt(Panel1.Height * 1.5)
        Panel2.Dock = DockStyle.Left
        Panel2.Width = CInt(Panel2.Height * 1.5)

        Panel3.Dock = DockStyle.Right
        Panel3.Width = CInt(Panel3.Height * 1.5)
        Panel4.Dock = DockStyle.Left
        Panel4.Width = CInt(Panel4.Height * 1.5)
    End Sub

#End Region

End Class
