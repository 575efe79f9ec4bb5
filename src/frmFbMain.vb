' The designer half of the main form: it holds an application id, the requested permission names,
' a user id string and a shared name/value collection, plus the disposal logic and the control
' fields that the constructor's InitializeComponent call creates.
Imports Facebook
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmFbMain
    Inherits System.Windows.Forms.Form

    Dim mAppid As String = "YOUR_APP_ID"
    ''' <summary>
    ''' The second element is a single comma-separated string of five names, so the array holds two
    ''' entries rather than six.
    ''' </summary>
    Dim mPermissions() As String = {"user_about_me", "status_update,publish_stream,manage_pages,offline_access,read_stream"}
    Dim gUid As String = "me()"
    Dim EachItems As New Specialized.NameValueCollection

    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Skipped when called from finalization (disposing False) or when no components were
            ' created, which avoids a null reference.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so that base disposal still runs even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods attach to these controls through Handles clauses.
    ''' </summary>
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents tmrPages As System.Windows.Forms.Timer
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmbFPages As System.Windows.Forms.ComboBox
    Friend WithEvents lblTemp As System.Windows.Forms.Label
    Friend WithEvents cmbAlbum As System.Windows.Forms.ComboBox
    Friend WithEvents btnCreateAlbum As System.Windows.Forms.Button
    Friend WithEvents lblAlbum As System.Windows.Forms.Label
    Friend WithEvents pnlNewAlbum As System.Windows.Forms.Panel
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents btnCnl As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents btnCreate As System.Windows.Forms.Button
End Class
