Imports AxSC_MVCAM1Lib
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Imports System.Threading
Imports System.Drawing.Text
Imports System.Windows.Forms
Imports sceye_menucam2.CamMenuSettings
Imports System.Text.RegularExpressions
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<System.Runtime.InteropServices.ComVisible(True)> _
Partial Public Class CamControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False the call comes from the finalizer, and other managed objects
            ' such as the component list must not be touched then.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sits in Finally so the base class is always disposed, even when disposing the
            ' component list throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents CtrlContrastTrackbar1 As ContrastTrackbar.ctrlContrastTrackbar
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents MainMenuButton_Resolution As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents MainMenuButton_Colormode As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents FarbeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GraustufenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SchwarzWeißToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DPI100ToolstripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DPI200ToolstripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DPI300ToolstripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DPI400ToolstripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MainMenuButton_Light As System.Windows.Forms.ToolStripButton
    Friend WithEvents MainMenuButton_Options As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents MusikEinausToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MainMenuButton_Orientation As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents NichtGedrehtToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LinksToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RechtsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AutomWeißabgleichToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    ''' <summary>
    ''' Brightness uses the same trackbar type as the contrast slider, so settings applied to one
    ''' can be applied to the other the same way.
    ''' </summary>
    Friend WithEvents CtrlBrightnessTrackbar As ContrastTrackbar.ctrlContrastTrackbar

    Friend WithEvents BüchermodusToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents MainMenuButton_Filter As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents FilterOnToolstripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FilterOffToolstripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MainMenuButton_Laser As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents LaserOnToolstripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LaserOffToolstripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AutobrightnessToolstripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MainMenuButton_Autocrop As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents AutoCrop_Off As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AutoCrop_On As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AutoCrop_On_Intelligent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AutoCrop_On_Multi As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Um Übersetzungen zu erzeugen, wird aus dem SceyeScript (in dem List CHAR, List Item oder Meta CHAR stehen) folgende SceyeScipt Line zu erzeugen ist :
    '''     List ENU, FRA, GER, ESP, FIN
    '''     List CHAR ">=", ">", "<=", "="
    '''     List Item 33870, 33869, 33869, 33868
    '''     List Item ">=", ">", "<=", "="
    '''     Meta CHAR ENU, FRA, GER, ESP, FIN
    ''' Dann ist in der Registry eine Registry SOFTWARE\Telratro\sceye5\sceye_messages (in diesem Namsespace) einzurichten.
    ''' Dort (in dieser Registry muss ers der Eintrag language auf den Wert ENU gesetzt werden, erst dann kann Sprache auf ENU ermittelt werden.
    ''' </summary>
    ''' <remarks></remarks>

    Private Const m_strRegistryKey_Language As String = "SOFTWARE\Telratro\sceye5\sceye_messages"


    Private m_iOldHeight As Integer
    Private m_iOldWidth As Integer

    Private m_bCamInitialized As Boolean

    ''' <summary>
    ''' Declared as String despite its prefix; conversions to and from numbers have to be explicit
    ''' wherever it is used.
    ''' </summary>
    Private m_iSerialNumber As String
    Private m_strAppName As String
    Private m_bLockRegUpdate As Boolean

    Private m_iInternalCurrentBrightnessValue As Integer

    Private m_iInternalConnectionStatus As Integer
    Private m_iInternalBookmodeEnabled As Integer
    Private m_iInternalA3Cam As Integer
    Private m_iInternal5MP As Integer
    Private m_iInternalMonoPro As Integer

    Private m_bLastConnectedInfoRefreshed As Boolean
    ''' <summary>
    ''' The last connected serial number is held both as an Integer here and as a String below. The
    ''' two fields are separate, and nothing here keeps them in step.
    ''' </summary>
    Private m_iInternalLastConnectedSerialNumber As Integer
    Private m_iInternalLastConnectedFirmware As Integer
    Private m_strInternalLastConnectedSerialNumberString As String

    Private m_iContrastWish As Integer
    Private m_iBrightnessWish As Integer

    Private m_bWithAutoCropEvent As Boolean

    'a variable as a list of disabled menu items; Hashkey is the name of the menu item
    Private m_colDisabledMenuItemList As Collection
    Private m_ProgressDialog As frmProgress

    Private m_bDisableTimerOnExitControl As Boolean
    Private m_bDisableSetMenuWidthOnResizeEvents As Boolean




    'myMenuCam has been clicked


    ''' <summary>
    ''' Dim at class level makes these fields Private, like the ones declared above.
    ''' </summary>
    Dim m_Backcolor_Red As Integer
    Dim m_Backcolor_Green As Integer
    Dim m_Backcolor_Blue As Integer
End Class
