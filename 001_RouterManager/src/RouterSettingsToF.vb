<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RouterSettingsToF
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally order matters: the components this form owns are released first, and the
        ' base form is torn down last whatever happens before it.
        Try
            ' The components are touched only on an explicit Dispose, when disposing is True. A
            ' False value means the call came from the finalizer, where other managed objects may
            ' already be finalized and must be left alone. The field stays Nothing when the form
            ' owns no container-held components, so the null check is needed.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This sits in Finally so the base Form still frees its window handle and child
            ' controls even if components.Dispose throws. Moving it into the Try block would skip
            ' that cleanup whenever disposing the container fails.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナに必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GroupBox16 As System.Windows.Forms.GroupBox
    Friend WithEvents BtnCreateFile As System.Windows.Forms.Button
    Friend WithEvents TxtUserFile As System.Windows.Forms.TextBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents ChkSyncExecMode As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Holds the type's default value until a protocol is assigned. Code that reads it early gets
    ''' that default, not a chosen protocol.
    ''' </summary>
    Private _RoutingProto As FileRouter.Lib.RoutingProtoType

End Class
