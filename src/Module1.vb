Partial Module Module1

    '############ Het hoofdvenster (SysForm): zijn controls voor de andere vensters ############
    Friend TREEsys As TreeView, GRIDsys As DataGridView, RTBsys As RichTextBox
    Friend WBsys As Microsoft.Web.WebView2.WinForms.WebView2
    Friend BWsys As System.ComponentModel.BackgroundWorker, SplitGRIDsys As SplitContainer, ZoekTBsys As TextBox
    ''' <summary>
    ''' The Form1 that is being opened ("MailForm", "ComposeForm ..."); its Load reads and clears it.
    ''' Nothing means the first window (or the splash).
    ''' </summary>
    Friend newForm As Form1
    Friend actieveForm, vorActieveForm As Form
    Friend tweedeForm, wachtCursor As Boolean
    ' Index at which the cascade of extra windows first ran off the screen (0: none).
    Friend overloopVoorPosPlus As Integer

    '############ Paden en bestanden ############
    ' "My documents" with a trailing "\" (set in Form1_Loadasync).
    Friend dataPath As String = ""
    Friend fileNm, filePd, gridFileNm, readPd, vorigPd As String
    Friend fileEntries As String() = {}
    ' Drive letters tried as the first character of a missing file's path.
    Friend statltrs As String = "CDEFGHIJKLMNOPQRSTUVWXYZAB"
    Friend fS As IO.FileStream, wR As IO.StreamWriter
    Friend rdID As IO.StreamReader, wrID As IO.StreamWriter
    Friend laatsteAttachDir As String = ""

    '############ Accounts ############
    ' accSett(veld 0..29, account 0..accUB) as text, the last slot (30) the time of the last check; LeesAccountSettings fills it.
    Friend accSett(30, -1) As String
    Friend accUB As Integer = -1, curAccIdx As Integer = -1
    Friend accNmGewijz As Boolean
    ' Records "name Chr(27) host Chr(27) Chr(27) Chr(27) port Chr(27) ssl Chr(27)"; ingestSmtp is the chosen one split.
    Friend gewoneSmtpServer As New List(Of String)
    Friend ingestSmtp As String()
    Friend ingestGewSmtpServer As String = ""

    '############ Instellingen (Register, Dialog1 Tab2) ############
    Friend emailDataAlleenMetControl, autoOpenNwMail, comPact, comPactDefault As Boolean
    Friend pinGeluid As Boolean = True, mailGeluid As Boolean = True
    Friend laagNaarHoog As Boolean = True, leesBevAan As Boolean = True
    Friend leesBevTekst As String = "Your message below was received in good order."
    Friend leesBevOdwTekst As String = "notification of receipt"
    Friend defaultFontNaam As String = "Arial", defaultFontGrootte As String = "12"

    '############ Adresboek ############
    Friend adresBron As New AutoCompleteStringCollection
    Friend witteLijst, grijzeLijst, zwarteLijst As New List(Of String)
    Friend AdrBoekGewijz As Boolean
    Friend mijnInputBoxInvoer As String = ""

    '############ Mail ophalen ############
    Friend mailMsg As String = "", laatsteHeader As String = ""
    Friend mailMsgTijd, bwMailMagVernieuwdWordenNa As Date
    ' Account to check first (-1: none; below -1: account -(v) - 2 is sending, the mail check waits).
    Friend voorrangsMailIndex As Integer = -1
    Friend alleMailVoorrang, gridAanvullen As Boolean

    '############ TREE ############
    Friend accNode, activNode, archNode, dragNode, geopNode, laatsteNode, recycNode, teopNode, treeLadenNODE As TreeNode
    Friend trHitInf As TreeViewHitTestInfo
    Friend actiV, geelTonen, biTree, klaarVoorTreeDrag As Boolean
    Friend getoondLevel, leVelS As Integer
    ' Widths for the tree panel: per level (nTreeW), names, counts, scrollbar.
    Friend nTreeW As Integer() = {117}, nTreeNmW As Integer = 117, nAantW, nScrBr As Integer
    ' Ticks the pointer must rest on a node before its menu opens by itself (grows by 10 per show).
    Friend tellerMax As Integer

    '############ GRID ############
    Friend gridList, nwGridList As New List(Of GridRegel)
    Friend teLLst As Integer
    Friend gridAutoSel, gridListVernieuwen, gridListZoalsVastgelegd, stoppeN As Boolean
    Friend excTxt As String = ""
    Friend oRow, geopRow, contextRow As DataGridViewRow
    Friend grHitInf, grHitDroInf As DataGridView.HitTestInfo
    Friend grHitCell, grHitDroCell, vorCel As DataGridViewCell
    Friend vorStyle, vorCelStyle As DataGridViewCellStyle
    ' Zoeken in ActiefGRID.
    Friend zoek As Boolean, zoekAant, lRij, lCel As Integer, lCelNm As String = ""
    ' Mouse position when Delete was pressed, or Nothing.
    Friend delCurPos As Object

    '############ Drag en drop ############
    ' 0 none, 1 grid rows, 2 tree folder, 3 account, 4 an .eml attachment (from a MailForm).
    Friend dragDropBetreft As Integer
    Friend dObj As DataObject
    Friend flSe As New List(Of String), flSi As New List(Of DataGridViewRow)

End Module
