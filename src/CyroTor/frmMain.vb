' Holds the main window's controls and working state as a partial form class. Toolbar buttons,
' combo boxes and status labels are WithEvents fields, so handler methods can bind to them with
' Handles clauses. The constructor runs InitializeComponent, and Dispose frees the components
' container before the base form cleans up.
Option Strict On
Namespace CyroTor
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets the form's event handlers attach to these fields by name; reassigning a
    ''' field moves those handlers to the new control.
    ''' </summary>
    Friend WithEvents btnImgUp As System.Windows.Forms.ToolStripButton
    Friend WithEvents tosImgGroup As System.Windows.Forms.ToolStrip
    Friend WithEvents cboImgGroup As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents btnImgGrAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnImgGrDel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cboListViewCombo As System.Windows.Forms.ComboBox
    Friend WithEvents btnImgRect As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnImgPolygon As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lblStsBaseArea As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblStsSourceArea As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnImgAddPoint As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnImgDelPoint As System.Windows.Forms.ToolStripButton
    Friend WithEvents 設定ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOption As System.Windows.Forms.ToolStripMenuItem

#Region "宣言部"
    Private Const MODULE_ID As String = "frmMain"
    Private Const MODULE_NM As String = "J.S StyleCreator"
    Private Const SETTING_FILE As String = "Setting.xml"

    Private m_blnSetPos As Boolean
    Private m_ptStPos As Point
    Protected m_objProject As BriviRen.clsProjectInfo
    Protected m_strProjectFileName As String
    Protected m_intSelectGrId As Integer
    Protected m_blnChangeFlag As Boolean        'プロジェクト変更フラグ
    Protected m_blnProjectLoad As Boolean
    Protected m_intSelectImgGrIndex As Integer          '選択中の画像のグループインデックス
    Protected m_strStyleFileName As String              'スタイルファイルパス
    Protected m_strImageDirName As String               '画像の保存ディレクトリ
    Private m_blnImgCancel As Boolean                   '画像変更のキャンセル
    Private m_blnCounterEventCancel As Boolean          'キャンセル
    Private m_objSettings As clsSetting                 'セッティング情報

    Private m_objlvItem As ListViewItem
    Private m_objlvCounter As BriviRen.clsCounterInfoItem
    Private Const COL_IMG_GROUP As Integer = 6
#End Region

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this constructor by default.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is freed only when disposing is True, because a finalizer call must not
        ' touch other managed objects. A container left Nothing is skipped.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Form call runs on every path and comes last, so inherited resources are
        ' released after the container.
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
