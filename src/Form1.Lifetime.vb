' Holds the form's per-window state fields and its lifetime: the constructor builds the designer
' controls, and Dispose releases the designer's component container before the base form tears
' itself down.
Option Strict Off

Imports System.Security.Permissions


Partial Public Class Form1
    Inherits Form
    Private maxBoundsAangepast As Integer = 0
    Dim expandAlleenSysNodes As Boolean = False
    Dim oIdVar As New List(Of String)
    Private zwarT As Boolean = False
    Private reedS As Boolean = False
    Private bwmailReedsVernieuwd As Boolean = False
    Private bleekOffline As Boolean = False
    Private inFO1 As EmailInfo = New EmailInfo()
    Dim conceptPd As String = ""
    Dim padNaarCKEditor As String = ""
    Dim teLLer As Integer = 0
    Dim overSlaan As Boolean = False
    Dim inTro As Boolean = True
    Dim beziG As Boolean = True
    Dim atchbeziG As Boolean = False
    Dim mailBeziG As Boolean = False
    ''' <summary>
    ''' Field initializers like these run when the form is constructed, before the constructor body
    ''' calls InitializeComponent.
    ''' </summary>
    Dim imgGrijs As Image = My.Resources.PinGrijs
    Dim imgGrijsOW As Image = My.Resources.PinGrijsOW
    Dim skiN As Integer = 1
    Dim updateNodeEnKill As String = ""
    Dim netGeweest As Integer = -1
    Dim bezigeMailIndex As Integer = -1
    Dim binnenGehaald As Integer = -1
    Dim isUitgBrt As Boolean = False
    Dim mailTel As Integer = 0
    Dim bestaandConcept As Boolean = False
    Dim paleMsgId As String = ""
    Dim initWBklaar As Boolean = False
    ' Per window: Enter moves to the next header box; skin-label countdown; teL is 1 for a maximized
    ' window (Register) and counts the listed files in the main window's BW.
    Dim enterTab As Boolean = False
    Dim slZb As Integer = 0
    Dim teL As Integer = 0

    ''' <summary>
    ''' InitializeComponent must run here before any control on the form is used.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False the call comes from finalization, so managed components are
            ' left alone; components stays Nothing if the designer created none.
            If disposing AndAlso (components IsNot Nothing) Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form is disposed even if releasing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
