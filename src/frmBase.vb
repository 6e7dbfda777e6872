' Declares the designer-side part of a Windows Forms form: its Dispose override, the toolbar
' buttons, separators and menu items, a BackgroundWorker, and private state fields. The state
' fields hold source and destination folder paths, splash and web message text, flags for whether
' work is running and whether it has finished, the background copy's error text, and a help file
' name. The Dispose override releases the designer's component container before the base form
' cleans up.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmBase
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the component container throws,
        ' so the form's own handle and resources are still released.
        Try
            ' The container is released only on an explicit Dispose (disposing True), not during
            ' finalization. It stays Nothing when the designer added no components, which the
            ' IsNot Nothing test guards against.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets event handlers in other parts of this partial class bind to these controls
    ''' with Handles clauses.
    ''' </summary>
    Friend WithEvents ToolStripBtnStop As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BassToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents TenorToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents AltoToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SopranoToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FixToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents NaviToolStripBtn As System.Windows.Forms.ToolStripButton
    Friend WithEvents NaviToolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    ''' <summary>
    ''' A BackgroundWorker raises its DoWork event on a thread-pool thread, so handlers for it must
    ''' not touch these controls directly.
    ''' </summary>
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents HowToToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents EditNewToolStripBtn As System.Windows.Forms.ToolStripButton
    Friend WithEvents ExeEditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExeEditToolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FreezeToolStripBtn As System.Windows.Forms.ToolStripButton
    Friend WithEvents EditToolStripBtn As System.Windows.Forms.ToolStripButton
    Friend WithEvents CompleteToolStripBtn As System.Windows.Forms.ToolStripButton
    Friend WithEvents ChangekeyToolStripBtn As System.Windows.Forms.ToolStripButton
    Friend WithEvents HowToToolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EditNewToolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FreezToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewToolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents InitEditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CompleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    Private SourceFol As String                         'コピー元
    Private DestinationFol As String                    '書込み先
    Private SplashMessage As String                        'スプラッシュスクリーン内容
    Private WebMessage As String
    Private RunWork As Boolean                          '処理中か?
    Private WorkerFinish As Boolean                     '完了したか?
    ''' <summary>
    ''' The message of the background copy's error, "" when the copy succeeded.
    ''' </summary>
    Private WorkError As String
    Private HelpFile As String                          '読み込むヘルプファイル名

End Class
