' Rebuilds the form's tree view and prints through the embedded WebView2 browser. The WebView2
' setup keeps awaiting until the shared flag initWBklaar turns True. The print routines use
' CoreWebView2 directly, so setup must finish first. The tree refresh disposes the current tree,
' builds a new owner-drawn one through TreeOpbouwen and moves the plus labels onto it. Callers of
' the Async Sub members carry on before the awaited work ends.
Imports System.IO                                              '7.12
Imports System.Text
Imports System.Net.Mime
Imports System.Runtime.InteropServices                         '7.12
Imports System.Threading                                       '7.12, 7.12.4, uitprobeersel
Imports System.Text.RegularExpressions                         '7.12, Substitution
Imports System.Threading.Tasks
Imports System.Windows.Forms.VisualStyles.VisualStyleElement   '7.18, rich und Pendant in 5.8
Imports System.Runtime.Serialization.Formatters.Binary        'serialize, HashEncoding
Imports Microsoft.Win32                                       '7.4.1
Imports System.Security.Cryptography
Imports Microsoft.Web.WebView2.Core 'nr5
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.ApplicationServices

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

 'nr5
    Private Async Function CoreWebView2Initialiseren(Optional ByVal enV As CoreWebView2Environment = Nothing) As Task(Of Boolean)
        ' Nothing in this loop sets initWBklaar, so only other code can end it; DoEvents keeps the
        ' UI pumping meanwhile. The result is always True.
        Do Until initWBklaar = True
            Await WB.EnsureCoreWebView2Async(enV)
            System.Windows.Forms.Application.DoEvents()
        Loop
        Return True
    End Function

    Private Async Sub TweedeFormDocLaden()
        ' The second-form flag is cleared even when inFO1 is Nothing and no window opens.
        Module1.tweedeForm = False
        If inFO1 IsNot Nothing Then
            Await GaNieuwVensterOpenenAsync(inFO1)
        End If
    End Sub

    Private Async Sub TreeVernieuwenAsync()
        ' Only the form named SysForm is rebuilt; other instances return unchanged.
        If Me.Name = "SysForm" Then
            If inTro = False Then
                Cursor.Hide()
                Me.UseWaitCursor = True
                Cursor.Show()
            End If
            Me.SuspendLayout()
            ' A running mail worker is asked to cancel, and stoppeN is set as well.
            If BWmail.IsBusy = True Then
                BWmail.CancelAsync()
                stoppeN = True
            End If
            Try
                ' The plus labels move to the form first because disposing the old tree also
                ' disposes its child controls; they go back onto the new tree further down.
                Me.PlusLbl1.Parent = Me
                Me.PlusLbl2.Parent = Me
                Me.SplitTREE.Panel1.Controls.Remove(TREE)
            Catch
            End Try
            Try
                Me.TREE.Dispose()
            Catch
                ' If disposal throws, the old reference is just dropped.
                Me.TREE = Nothing
            End Try
            leVelS = 0
            ' The width array restarts with one element.
            nTreeW = New Integer(0) {}
            Me.TREE = New DoubleBufferedTreeViewMetScrollEvent
            ' TREEsys must point at each newly created tree.
            TREEsys = Me.TREE
            Me.SplitTREE.Panel1.Controls.Add(Me.TREE)
            With Me.TREE
                .Name = "TREE"
                .SuspendLayout()
                .AllowDrop = True
                .Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left
                .BorderStyle = System.Windows.Forms.BorderStyle.None
                .CausesValidation = False
                .CheckBoxes = False
                .ContextMenuStrip = Me.ContextMenuStrip1
                .HideSelection = False
                .ItemHeight = 17
                .Location = New Point(0, 35)
                .MinimumSize = New Size(138, 0)
                .Scrollable = True   '7.9.6, werkt niet
                .ShowNodeToolTips = True
                .ShowPlusMinus = False
                .TabIndex = 3
                .BackColor = bKl  '7.8
                .ForeColor = fKl  '7.8
                .LineColor = fKl  '7.8
                .DrawMode = TreeViewDrawMode.OwnerDrawText
                TreeOpbouwen(True, True)   '7.8, 7.8.2
                .Show()
                .Focus()
            End With
            Me.ResumeLayout(True)
            Cursor.Hide()
            Me.UseWaitCursor = False
            Cursor.Show()
            Me.TREE.Cursor = Me.DefaultCursor
            Me.GRID.Cursor = Me.DefaultCursor
            Me.RTB.Cursor = Me.DefaultCursor
            Me.Refresh()
            Me.ContextMenuStrip2.Items.Item(0).Visible = False
            Me.ContextMenuStrip2.Items.Item(1).Visible = False
            'Hier viel label1 en label2 uit zicht
            With Me.PlusLbl1
                .Parent = Me.TREE
                .Left = 3
                ' Top -400 parks the labels above the tree's visible area.
                .Top = -400
            End With
            With Me.PlusLbl2
                .Parent = Me.TREE
                .Left = 3
                .Top = -400
            End With
            With Me.PlusLbl11
                ' PlusLbl11 sits three pixels up and left inside PlusLbl1.
                .Parent = Me.PlusLbl1
                .Left = -3
                .Top = -3
                .Visible = True
            End With
            With Me.PlusLbl22
                .Parent = Me.PlusLbl2
                .Left = -3
                .Top = -3
                .Visible = True
            End With
            Await Task.Delay(1)
        End If
    End Sub

    '7.20.4
    Private Async Sub PrintMetDialoog()
        ' The page's print call opens the WebView2 print dialog.
        Await WB.CoreWebView2.ExecuteScriptAsync("window.print();")
    End Sub

    'nr5Async toegevoegd
    Private Async Sub PrintPdfAsync(pdfPdNm As String)
        ' Nothing as settings uses WebView2's default PDF settings.
        Await WB.CoreWebView2.PrintToPdfAsync(pdfPdNm, Nothing)
    End Sub

End Class
