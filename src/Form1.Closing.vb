' Handles tree-node counting and width measurement, context-menu reset and window shutdown for the
' several forms built from this class, which are told apart by their Name. AantalTreeNodeTag
' counts the messages in a node's folder under dataPath and stores the count in the node's Tag. It
' also raises the shared width maxima nAantW and nTreeNmW, and the per-level array nTreeW through
' NTreeWWaarde. FormClosing branches on Name: it fades the splash form, tidies files and disposes
' shared objects for SysForm, and disposes per-window objects for compose and mail forms. Every
' form except splash then records teL and calls Register(2, 0), and FormClosed on SysForm ends the
' application.
Imports System.Net.Mail
Imports System.Threading
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Function AantalTreeNodeTag(ByRef tN As TreeNode, Optional metInvullen As Boolean = True, Optional metMeten As Boolean = True) As String
        ' A missing node yields an empty string, and a missing Tag becomes "0", so the final
        ' Tag.ToString still works when counting is skipped.
        If IsNothing(tN) Then Return ""
        If IsNothing(tN.Tag) Then tN.Tag = "0"
        '
        Dim mDir As String = dataPath & tN.FullPath
        ' The folder is created first so the file and directory listings below always have a path
        ' to read.
        My.Computer.FileSystem.CreateDirectory(mDir)
        '
        Dim wW As Integer = 0
        If tN.Name.StartsWith("sysaccount") Then
            If metMeten Then
                ' Account nodes are measured in bold and only raise nTreeNmW, never a level entry:
                ' text 80 px at level 1 with Indent 19 gives 80 + 2 * 19 = 118.
                wW = TextRenderer.MeasureText(tN.Text, fTbold).Width + (tN.Level + 1) * TREEsys.Indent
                If wW > nTreeNmW Then nTreeNmW = wW
            End If
        Else
            If metInvullen Then
                ' A concept directory counts as one message, so 5 .eml files plus 2 concept
                ' directories give a Tag of "7".
                Dim aantalConcepten As Integer = My.Computer.FileSystem.GetDirectories(mDir, FileIO.SearchOption.SearchTopLevelOnly, "*_paleconcept.eml").Count
                tN.Tag = (My.Computer.FileSystem.GetFiles(mDir, FileIO.SearchOption.SearchTopLevelOnly, "*.eml").Count + aantalConcepten).ToString
            End If
            If metMeten Then
                wW = TextRenderer.MeasureText(tN.Tag.ToString, TREEsys.Font).Width
                If wW > nAantW Then nAantW = wW
                '
                wW = TextRenderer.MeasureText(tN.Text, TREEsys.Font).Width + (tN.Level + 1) * TREEsys.Indent
                NTreeWWaarde(tN.Level, wW)
            End If
        End If
        '
        Return tN.Tag.ToString
    End Function

    ''' <summary>
    ''' Grows nTreeW when a deeper level first appears. Only the new top slot starts at 117; any
    ''' skipped slots keep the zero that ReDim Preserve gives them.
    ''' </summary>
    Private Sub NTreeWWaarde(leveL As Integer, wrD As Integer)
        If leveL > leVelS Then
            leVelS = leveL
            ReDim Preserve nTreeW(leVelS)
            nTreeW(leVelS) = 117
        End If
        ' Every level written here is at least as wide as the widest account name measured so far.
        If nTreeNmW > nTreeW(leveL) Then nTreeW(leveL) = nTreeNmW
        If wrD > nTreeW(leveL) Then nTreeW(leveL) = wrD
    End Sub

    Private Sub ResetContextMenu()
        For Each tI As ToolStripMenuItem In ContextMenuStrip1.Items
            tI.Visible = False
        Next
    End Sub

    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Me.Name = "splash" Then
            ' Each pass lowers opacity by 0.01 and waits about 10 ms, so a full fade takes about
            ' 98 passes. Exit Sub then skips the teL and Register step.
            Do While Opacity > 0.02
                Opacity -= 0.01
                Refresh()
                Thread.Sleep(10)
                Application.DoEvents()
            Loop
            Exit Sub
        ElseIf Me.Name = "SysForm" Then
            SluitWrID()
            ' The close is cancelled whether the user answers Yes or No, so after cancelling the
            ' task the window has to be closed again.
            If BW.IsBusy Then
                If MsgBox("A background-process is running..." & vbCrLf & vbCrLf & "Do you want to terminate this process and cancel the background-task?" & vbCrLf, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "PaleMail  -  background-process") = MsgBoxResult.Yes Then
                    BW.CancelAsync()
                    stoppeN = True
                    ResetPbar(False)
                End If
                e.Cancel = True
                Exit Sub
            End If
            '
            StatusLbl1.Text = "PaleMail Is closing   -   checking files..."
            StatusLbl2.Text = ""
            StatusLbl3.Text = ""
            StatusLblExtra.Text = ""
            Cursor = Cursors.WaitCursor
            '
            VerplaatsNewNaarRead()
            AdresboekSluiten()
            '
            Try
                ' A copy: each Close takes its form out of OpenForms.
                For Each NF As Form In Application.OpenForms.Cast(Of Form).ToList
                    If NF.Name <> "SysForm" Then NF.Close()
                Next
            Catch ex As Exception
            End Try
            '
            fileEntries = System.IO.Directory.GetDirectories(dataPath & "My e-mail\E-mail attachments\", "*.*")
            '
            Dim files() As String = System.IO.Directory.GetFiles(dataPath & "My e-mail\E-mail attachments\", "*.*")
            '
            For Each sS As String In fileEntries
                Try
                    My.Computer.FileSystem.DeleteDirectory(sS, FileIO.DeleteDirectoryOption.DeleteAllContents)
                Catch
                End Try
            Next
            '
            For Each sS As String In files
                Try
                    My.Computer.FileSystem.DeleteFile(sS)
                Catch
                End Try
            Next
            '
            files = System.IO.Directory.GetFiles(Application.CommonAppDataPath, "*.html")
            For Each sS As String In files
                Try
                    My.Computer.FileSystem.DeleteFile(sS)
                Catch
                End Try
            Next
            '
            Try
                ' Each Dispose has its own empty Catch, so one failure does not prevent the
                ' objects after it from being disposed.
                fTbold.Dispose()
            Catch
            End Try
            '
            Try
                wR.Dispose()
            Catch
            End Try
            '
            Try
                fS.Dispose()
            Catch
            End Try
            '
            Try
                accBr.Dispose()
            Catch
            End Try
            '
            Try
                bcBr.Dispose()
            Catch
            End Try
            '
            Try
                selBr.Dispose()
            Catch
            End Try
            '
            Try
                newBr.Dispose()
            Catch
            End Try
            '
            Try
                conceptBr.Dispose()
            Catch
            End Try
            '
            Try
                WB.Dispose()
            Catch
            End Try
            '
        ElseIf Me.Name.Contains("ComposeForm") Then
            Try
                WB.Dispose()
            Catch
            End Try
            Try
                clienT.Dispose()
            Catch
            End Try
            Try
                mijnMail.Dispose()
            Catch
            End Try
        ElseIf Me.Name.Contains("MailForm") Then
            Try
                WB.Dispose()
            Catch
            End Try
        End If
        '
        teL = 0
        ' The maximized state is read before WindowState is forced to Normal, which would
        ' otherwise overwrite it.
        If WindowState = FormWindowState.Maximized Then teL = 1
        '
        SuspendLayout()
        WindowState = FormWindowState.Normal
        '
        Register(2, 0)
        '
    End Sub

    Private Sub Form1_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If Me.Name = "SysForm" Then
            Try
                ' Closing SysForm ends the whole application, including forms that are still open.
                Application.Exit()
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub RegisterMetPositieCorrectie()
        ' Example: this form is "ComposeForm2" and two other "ComposeForm" windows are open, so
        ' three names match and Register receives 2.
        Dim nCorrectie As Integer = -1
        For Each FF As Form In Application.OpenForms
            On Error Resume Next
            ' Forms whose names are shorter than seven characters do not match.
            ' nCorrectie starts at -1 because this form matches its own prefix.
            If FF.Name.StartsWith(Me.Name.Substring(0, 7)) Then nCorrectie += 1
        Next
        Register(1, nCorrectie)
    End Sub

End Class
