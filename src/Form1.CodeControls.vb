Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Threading

Imports System.Resources
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports System.Data.OleDb
Imports System.Net.Security
Imports System.Text.Encoding
Imports System.Net.Mime
Imports System.Net.Mail
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Windows.Forms.ListView
Imports Microsoft.Web.WebView2.WinForms
Imports Microsoft.Web.WebView2.Core

Imports System.Security.AccessControl
Imports System.Globalization.CultureInfo
Imports System.Data.SqlClient


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' These four are Private, unlike the designer's Friend fields in Form1.vb and the Designer
    ''' files, so only this class can reach them.
    ''' Because they are WithEvents, renaming one breaks any Handles clause that names it.
    ''' </summary>
    Private WithEvents ActiefGRID As System.Windows.Forms.DataGridView
    Private WithEvents ToelAdresGrid As System.Windows.Forms.Label
    Private WithEvents ADRESgrid As System.Windows.Forms.DataGridView
    Private WithEvents TREE As DoubleBufferedTreeViewMetScrollEvent
#End Region

End Class
