Partial Class EMP_Sample1
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label_ename As System.Windows.Forms.Label
    Friend WithEvents Label_sal As System.Windows.Forms.Label
    Friend WithEvents Label_hiredate As System.Windows.Forms.Label
    Friend WithEvents Label_dept As System.Windows.Forms.Label
    Friend WithEvents TextBox_ename As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_hiredate As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_sal As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_dept As System.Windows.Forms.TextBox
    Friend WithEvents NextRow As System.Windows.Forms.Button
    Friend WithEvents PrivRow As System.Windows.Forms.Button
    Friend WithEvents CloseForm As System.Windows.Forms.Button
    Friend WithEvents UpdateData As System.Windows.Forms.Button
    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コードエディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label_ename = New System.Windows.Forms.Label
        Me.Label_sal = New System.Windows.Forms.Label
        Me.Label_hiredate = New System.Windows.Forms.Label
        Me.Label_dept = New System.Windows.Forms.Label
        Me.TextBox_ename = New System.Windows.Forms.TextBox
        Me.TextBox_hiredate = New System.Windows.Forms.TextBox
        Me.TextBox_sal = New System.Windows.Forms.TextBox
        Me.TextBox_dept = New System.Windows.Forms.TextBox
        Me.NextRow = New System.Windows.Forms.Button
        Me.PrivRow = New System.Windows.Forms.Button
        Me.CloseForm = New System.Windows.Forms.Button
        Me.UpdateData = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label_ename
        '
        Me.Label_ename.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label_ename.Location = New System.Drawing.Point(24, 16)
        Me.Label_ename.Name = "Label_ename"
        Me.Label_ename.Size = New System.Drawing.Size(48, 16)
        Me.Label_ename.TabIndex = 0
        Me.Label_ename.Text = "氏名"
        '
        'Label_sal
        '
        Me.Label_sal.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label_sal.Location = New System.Drawing.Point(24, 64)
        Me.Label_sal.Name = "Label_sal"
        Me.Label_sal.Size = New System.Drawing.Size(48, 16)
        Me.Label_sal.TabIndex = 1
        Me.Label_sal.Text = "給与"
        '
        'Label_hiredate
        '
        Me.Label_hiredate.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label_hiredate.Location = New System.Drawing.Point(24, 40)
        Me.Label_hiredate.Name = "Label_hiredate"
        Me.Label_hiredate.Size = New System.Drawing.Size(48, 16)
        Me.Label_hiredate.TabIndex = 2
        Me.Label_hiredate.Text = "入社"
        '
        'Label_dept
        '
        Me.Label_dept.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label_dept.Location = New System.Drawing.Point(24, 88)
        Me.Label_dept.Name = "Label_dept"
        Me.Label_dept.Size = New System.Drawing.Size(48, 16)
        Me.Label_dept.TabIndex = 3
        Me.Label_dept.Text = "部署"
        '
        'TextBox_ename
        '
        Me.TextBox_ename.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox_ename.Location = New System.Drawing.Point(72, 16)
        Me.TextBox_ename.Name = "TextBox_ename"
        Me.TextBox_ename.Size = New System.Drawing.Size(144, 22)
        Me.TextBox_ename.TabIndex = 4
        Me.TextBox_ename.Text = ""
        '
        'TextBox_hiredate
        '
        Me.TextBox_hiredate.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox_hiredate.Location = New System.Drawing.Point(72, 40)
        Me.TextBox_hiredate.Name = "TextBox_hiredate"
        Me.TextBox_hiredate.Size = New System.Drawing.Size(144, 22)
        Me.TextBox_hiredate.TabIndex = 5
        Me.TextBox_hiredate.Text = ""
        '
        'TextBox_sal
        '
        Me.TextBox_sal.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox_sal.Location = New System.Drawing.Point(72, 64)
        Me.TextBox_sal.Name = "TextBox_sal"
        Me.TextBox_sal.Size = New System.Drawing.Size(144, 22)
        Me.TextBox_sal.TabIndex = 6
        Me.TextBox_sal.Text = ""
        '
        'TextBox_dept
        '
        Me.TextBox_dept.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox_dept.Location = New System.Drawing.Point(72, 88)
        Me.TextBox_dept.Name = "TextBox_dept"
        Me.TextBox_dept.Size = New System.Drawing.Size(144, 22)
        Me.TextBox_dept.TabIndex = 7
        Me.TextBox_dept.Text = ""
        '
        'NextRow
        '
        Me.NextRow.Location = New System.Drawing.Point(200, 136)
        Me.NextRow.Name = "NextRow"
        Me.NextRow.Size = New System.Drawing.Size(56, 24)
        Me.NextRow.TabIndex = 8
        Me.NextRow.Text = "次"
        '
        'PrivRow
        '
        Me.PrivRow.Location = New System.Drawing.Point(136, 136)
        Me.PrivRow.Name = "PrivRow"
        Me.PrivRow.Size = New System.Drawing.Size(56, 24)
        Me.PrivRow.TabIndex = 9
        Me.PrivRow.Text = "前"
        '
        'CloseForm
        '
        Me.CloseForm.Location = New System.Drawing.Point(72, 136)
        Me.CloseForm.Name = "CloseForm"
        Me.CloseForm.Size = New System.Drawing.Size(56, 24)
        Me.CloseForm.TabIndex = 10
        Me.CloseForm.Text = "閉"
        '
        'UpdateData
        '
        Me.UpdateData.Location = New System.Drawing.Point(8, 136)
        Me.UpdateData.Name = "UpdateData"
        Me.UpdateData.Size = New System.Drawing.Size(56, 24)
        Me.UpdateData.TabIndex = 11
        Me.UpdateData.Text = "反映"
        '
        'EMP_Sample1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(264, 165)
        Me.Controls.Add(Me.UpdateData)
        Me.Controls.Add(Me.CloseForm)
        Me.Controls.Add(Me.PrivRow)
        Me.Controls.Add(Me.NextRow)
        Me.Controls.Add(Me.TextBox_dept)
        Me.Controls.Add(Me.TextBox_sal)
        Me.Controls.Add(Me.TextBox_hiredate)
        Me.Controls.Add(Me.TextBox_ename)
        Me.Controls.Add(Me.Label_dept)
        Me.Controls.Add(Me.Label_hiredate)
        Me.Controls.Add(Me.Label_sal)
        Me.Controls.Add(Me.Label_ename)
        Me.Name = "EMP_Sample1"
        Me.ResumeLayout(False)

    End Sub

End Class
