<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WebDavClientF
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WebDavClientF))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.TxtCurrentDir = New System.Windows.Forms.TextBox
        Me.BtnUpDir = New System.Windows.Forms.Button
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.LvFileList = New System.Windows.Forms.ListView
        Me.FileName = New System.Windows.Forms.ColumnHeader
        Me.FileSize = New System.Windows.Forms.ColumnHeader
        Me.UpdTime = New System.Windows.Forms.ColumnHeader
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TxtCurrentDir)
        Me.Panel1.Controls.Add(Me.BtnUpDir)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(479, 22)
        Me.Panel1.TabIndex = 0
        '
        'TxtCurrentDir
        '
        Me.TxtCurrentDir.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtCurrentDir.Location = New System.Drawing.Point(44, 0)
        Me.TxtCurrentDir.Name = "TxtCurrentDir"
        Me.TxtCurrentDir.ReadOnly = True
        Me.TxtCurrentDir.Size = New System.Drawing.Size(435, 19)
        Me.TxtCurrentDir.TabIndex = 1
        '
        'BtnUpDir
        '
        Me.BtnUpDir.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnUpDir.Image = CType(resources.GetObject("BtnUpDir.Image"), System.Drawing.Image)
        Me.BtnUpDir.Location = New System.Drawing.Point(0, 0)
        Me.BtnUpDir.Name = "BtnUpDir"
        Me.BtnUpDir.Size = New System.Drawing.Size(44, 22)
        Me.BtnUpDir.TabIndex = 0
        Me.BtnUpDir.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.LvFileList)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 22)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(479, 302)
        Me.Panel2.TabIndex = 1
        '
        'LvFileList
        '
        Me.LvFileList.AllowDrop = True
        Me.LvFileList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.FileName, Me.FileSize, Me.UpdTime})
        Me.LvFileList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LvFileList.LabelEdit = True
        Me.LvFileList.LabelWrap = False
        Me.LvFileList.Location = New System.Drawing.Point(0, 0)
        Me.LvFileList.Name = "LvFileList"
        Me.LvFileList.Size = New System.Drawing.Size(479, 302)
        Me.LvFileList.SmallImageList = Me.ImageList
        Me.LvFileList.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.LvFileList.TabIndex = 6
        Me.LvFileList.UseCompatibleStateImageBehavior = False
        Me.LvFileList.View = System.Windows.Forms.View.Details
        '
        'FileName
        '
        Me.FileName.Text = "名前"
        Me.FileName.Width = 150
        '
        'FileSize
        '
        Me.FileSize.Text = "サイズ"
        Me.FileSize.Width = 61
        '
        'UpdTime
        '
        Me.UpdTime.Text = "更新日時"
        Me.UpdTime.Width = 137
        '
        'ImageList
        '
        Me.ImageList.ImageStream = CType(resources.GetObject("ImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList.Images.SetKeyName(0, "folder.png")
        Me.ImageList.Images.SetKeyName(1, "log.png")
        '
        'WebDavClientF
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(479, 324)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "WebDavClientF"
        Me.Text = "ClientWebDAV"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TxtCurrentDir As System.Windows.Forms.TextBox
    Friend WithEvents BtnUpDir As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents LvFileList As System.Windows.Forms.ListView
    Friend WithEvents FileName As System.Windows.Forms.ColumnHeader
    Friend WithEvents FileSize As System.Windows.Forms.ColumnHeader
    Friend WithEvents UpdTime As System.Windows.Forms.ColumnHeader
    Friend WithEvents ImageList As System.Windows.Forms.ImageList

End Class
