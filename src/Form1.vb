' Declares the controls and private state of a Windows Forms window in a partial class, so that
' handlers and layout code in the other parts of Form1 share these fields. The controls are
' WithEvents fields, which lets Handles clauses elsewhere bind to them. The form also keeps a
' MailMessage and an SmtpClient across calls, along with mouse-tracking values, colours, strings
' and a DataObject. A Win32 GetWindowLong declaration and its style constants let the form read a
' window's vertical scroll bar bit. Every private field starts at its type's default value, so any
' code that reads one must run after the code that assigns it.
Option Strict On
Option Explicit On
Option Infer On

Imports System.IO
Imports System.Threading
Imports System.Net.Mail
Imports System.Security.Permissions
Imports System.ComponentModel
Imports System.Runtime.CompilerServices

#Enable Warning CA1416 ' Controleer platformcompatibiliteit

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
<System.Runtime.InteropServices.ComVisible(True)>
<System.Security.Permissions.PermissionSet(System.Security.Permissions.SecurityAction.Demand, Name:="FullTrust")>
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these are WithEvents fields, assigning a new control to one moves its Handles-bound
    ''' handlers to that control. Friend lets other code in the assembly reach them.
    ''' </summary>
    Friend WithEvents OpenToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveItemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents AttachButton As System.Windows.Forms.Button
    Friend WithEvents AttachmentsLabel As System.Windows.Forms.Label
    Friend WithEvents KruisjeLeesbevestiging As System.Windows.Forms.CheckBox
    Friend WithEvents KruisjePrio As System.Windows.Forms.CheckBox
    Friend WithEvents PanelMetAlleKnoppen As System.Windows.Forms.Panel
    Friend WithEvents BackButton As System.Windows.Forms.Button
    Friend WithEvents OpvulLabelBack As System.Windows.Forms.Label
    Friend WithEvents PrintButton As System.Windows.Forms.Button
    Friend WithEvents OpvulLabelPrint As System.Windows.Forms.Label
    Friend WithEvents PrintPreviewButton As System.Windows.Forms.Button
    Friend WithEvents OpvulLabelPrintPreview As System.Windows.Forms.Label
    Friend WithEvents ReplyAllButton As System.Windows.Forms.Button
    Friend WithEvents OpvulLabelReplyAll As System.Windows.Forms.Label
    Friend WithEvents ReplySenderButton As System.Windows.Forms.Button
    Friend WithEvents OpvulLabelReplySender As System.Windows.Forms.Label
    Friend WithEvents ForwardButton As System.Windows.Forms.Button
    Friend WithEvents OpvulLabelForwardMail As System.Windows.Forms.Label
    Friend WithEvents NewButton As System.Windows.Forms.Button
    Friend WithEvents OpvulLabelNewMail As System.Windows.Forms.Label
    Friend WithEvents SettingsButton As System.Windows.Forms.Button
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents OpvulLabelSaveConcept As System.Windows.Forms.Label
    Friend WithEvents SendButton As System.Windows.Forms.Button
    Friend WithEvents StreepjeLbl As System.Windows.Forms.Label
    Friend WithEvents OpenInPopupwindowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditThisConceptToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PlusLbl2 As System.Windows.Forms.Label
    Friend WithEvents PlusLbl1 As System.Windows.Forms.Label
    Friend WithEvents PlusLbl22 As System.Windows.Forms.Label
    Friend WithEvents PlusLbl11 As System.Windows.Forms.Label
    Friend WithEvents OpvulLabelCrypt As System.Windows.Forms.Label
    Friend WithEvents SkinLbl2 As System.Windows.Forms.Label
    Friend WithEvents SkinLbl3 As System.Windows.Forms.Label
    Friend WithEvents SkinLbl4 As System.Windows.Forms.Label
    Friend WithEvents SkinLbl5 As System.Windows.Forms.Label
    Friend WithEvents SkinLbl6 As System.Windows.Forms.Label
    Friend WithEvents SkinButton As System.Windows.Forms.Button
    Friend WithEvents OpvulLabelSkin As System.Windows.Forms.Label
    Friend WithEvents CryptButton As System.Windows.Forms.Button
    Friend WithEvents VulLabelVariabel As System.Windows.Forms.Label
    Friend WithEvents SkinLbl1 As System.Windows.Forms.Label
    ''' <summary>
    ''' Both workers are WithEvents, so their DoWork, ProgressChanged and RunWorkerCompleted
    ''' handlers can be bound with Handles clauses in another part of Form1.
    ''' </summary>
    Friend WithEvents BE As System.ComponentModel.BackgroundWorker
    Friend WithEvents BD As System.ComponentModel.BackgroundWorker
    Friend WithEvents ContextMenuStrip3 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' These column objects identify the grid's cells by column. Code that reads a row's cell
    ''' through one of these fields does not depend on column order.
    ''' </summary>
    Friend WithEvents file As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents prio As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents bijl As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents afz As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents aan As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents odw As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents leesbev As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents antw As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents read As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents eigen As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handler can touch controls
    ''' without Invoke.
    ''' </summary>
    Friend WithEvents MuisEventLuisterTimer As System.Windows.Forms.Timer
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog

    ''' <summary>
    ''' All four counters start at 0 until some handler assigns them.
    ''' </summary>
    Private lNavIdUserInit, lNavIdNavStart, lNavIdContLoad, lNavIdNavCompl As Integer
    Private hfdScherm As Screen
    ''' <summary>
    ''' One declaration mixes types: the three names before "As String" are Strings and start as
    ''' Nothing, while vrTijd is a DateTime and starts at DateTime.MinValue.
    ''' </summary>
    Private dropNm, vorFlNm, vorLAct As String, vrTijd As DateTime
    Private lAct, flNm As String
    Private vorMuisPos As Point
    Private vorDirPdf As String
    Private ddF As DataObject
    ''' <summary>
    ''' Each of these flags starts False.
    ''' </summary>
    Private muisBinnenWB, muisEnterWB, muisUp, muisDown, muisOpAttLink As Boolean
    Private wachtVraagAf As Boolean
    '############ Pin-vars voor de resizen ###########################################################
    Private atchPdNm As String
    Private muisevt, vorMuisevt, ontHMuisevt, nwMuisevt As String
    '################################################################################################
    '#################################################################################################
    '############# De WB en tekst ################################

    '############ Achtergrond+Voorgrond kleur knop, enz. ###########################################################
    Private knopHover As Object

    '########## EventJes #########
    Private beStrIN, beStrUit, eOutput, beSL As String, beNr, beVerhoogCorr As Integer
    ''' <summary>
    ''' The Integers here start at 0 and the Strings at Nothing.
    ''' </summary>
    Private bdStrIn, bdStrUit, dOutput, bdSL As String, bdNr, bdVerlaagCorr As Integer
    ''' <summary>
    ''' Starts False until assigned.
    ''' </summary>
    Private bdPrmt As Boolean
    Private inFO2 As EmailInfo
    '########## einde EventJes #########

    Private fTb, aTb As TextBox
    ''' <summary>
    ''' All three names are Strings, even though the last one repeats "As String" on its own.
    ''' </summary>
    Private rtbTxt, htmlTxt As String, contentTxt As String
    '###########################################################################
    Private gridSchrijven As Boolean
    ''' <summary>
    ''' Color is a structure, so both fields start as Color.Empty rather than Nothing.
    ''' </summary>
    Private bKl, fKl As Color
    ''' <summary>
    ''' Starts at 0.
    ''' </summary>
    Private rtbBrPerc As Integer
    Private attLinkMouseDown As Boolean
    ''' <summary>
    ''' MailMessage and SmtpClient both implement IDisposable. Because these fields keep them alive
    ''' beyond a single method, whoever replaces them is the owner of the old instances.
    ''' </summary>
    Private mijnMail As MailMessage
    Private clienT As SmtpClient
    '####################################################################
    Private idVerzMail As String

    ''' <summary>
    ''' &amp;H313 is 787 in decimal.
    ''' </summary>
    Private Const WM_GETSYSMENU As Integer = &H313
    ''' <summary>
    ''' Passing -16 as nIndex makes GetWindowLong return the window's style bits.
    ''' </summary>
    Private Const GWL_STYLE As Integer = -16
    ''' <summary>
    ''' Test the bit with (style And WS_VSCROLL) &lt;&gt; 0. For example, a style of &amp;H50200000
    ''' And &amp;H200000 gives &amp;H200000, which is non-zero, so the window has a vertical scroll
    ''' bar.
    ''' </summary>
    Private Const WS_VSCROLL As Integer = &H200000

    ''' <summary>
    ''' The Ansi alias binds to GetWindowLongA, and the result is a 32-bit Integer, which is wide
    ''' enough for the style value that GWL_STYLE reads.
    ''' </summary>
    Private Declare Ansi Function GetWindowLong Lib "user32" Alias "GetWindowLongA" (ByVal hwnd As IntPtr, ByVal nIndex As Integer) As Integer

End Class
