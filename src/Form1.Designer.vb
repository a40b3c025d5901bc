<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.dgpendientes = New System.Windows.Forms.DataGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnmarcartodo = New System.Windows.Forms.Button()
        Me.btnconsultar = New System.Windows.Forms.Button()
        Me.lbltotalcomprobantes = New System.Windows.Forms.Label()
        Me.cmbcomprobantes = New System.Windows.Forms.ComboBox()
        Me.btnrefrescar = New System.Windows.Forms.Button()
        CType(Me.dgpendientes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgpendientes
        '
        Me.dgpendientes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgpendientes.Location = New System.Drawing.Point(12, 86)
        Me.dgpendientes.Name = "dgpendientes"
        Me.dgpendientes.Size = New System.Drawing.Size(689, 287)
        Me.dgpendientes.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(202, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(290, 24)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "PENDIENTES DE ENVIO SET"
        '
        'btnmarcartodo
        '
        Me.btnmarcartodo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnmarcartodo.Location = New System.Drawing.Point(483, 48)
        Me.btnmarcartodo.Name = "btnmarcartodo"
        Me.btnmarcartodo.Size = New System.Drawing.Size(103, 23)
        Me.btnmarcartodo.TabIndex = 2
        Me.btnmarcartodo.Text = "Marcar Todo"
        Me.btnmarcartodo.UseVisualStyleBackColor = True
        '
        'btnconsultar
        '
        Me.btnconsultar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnconsultar.Location = New System.Drawing.Point(602, 48)
        Me.btnconsultar.Name = "btnconsultar"
        Me.btnconsultar.Size = New System.Drawing.Size(99, 23)
        Me.btnconsultar.TabIndex = 3
        Me.btnconsultar.Text = "Consultar"
        Me.btnconsultar.UseVisualStyleBackColor = True
        '
        'lbltotalcomprobantes
        '
        Me.lbltotalcomprobantes.AutoSize = True
        Me.lbltotalcomprobantes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltotalcomprobantes.Location = New System.Drawing.Point(565, 379)
        Me.lbltotalcomprobantes.Name = "lbltotalcomprobantes"
        Me.lbltotalcomprobantes.Size = New System.Drawing.Size(102, 13)
        Me.lbltotalcomprobantes.TabIndex = 4
        Me.lbltotalcomprobantes.Text = "Total Comprobantes"
        '
        'cmbcomprobantes
        '
        Me.cmbcomprobantes.FormattingEnabled = True
        Me.cmbcomprobantes.Items.AddRange(New Object() {"FACTURA", "NOTA DE CREDITO", "REMISION", "NOTA DE DEBITO"})
        Me.cmbcomprobantes.Location = New System.Drawing.Point(12, 51)
        Me.cmbcomprobantes.Name = "cmbcomprobantes"
        Me.cmbcomprobantes.Size = New System.Drawing.Size(329, 21)
        Me.cmbcomprobantes.TabIndex = 5
        '
        'btnrefrescar
        '
        Me.btnrefrescar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnrefrescar.Location = New System.Drawing.Point(363, 49)
        Me.btnrefrescar.Name = "btnrefrescar"
        Me.btnrefrescar.Size = New System.Drawing.Size(103, 23)
        Me.btnrefrescar.TabIndex = 6
        Me.btnrefrescar.Text = "Refrescar"
        Me.btnrefrescar.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(713, 401)
        Me.Controls.Add(Me.btnrefrescar)
        Me.Controls.Add(Me.cmbcomprobantes)
        Me.Controls.Add(Me.lbltotalcomprobantes)
        Me.Controls.Add(Me.btnconsultar)
        Me.Controls.Add(Me.btnmarcartodo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dgpendientes)
        Me.Name = "Form1"
        Me.Text = "Consultas Masivas"
        CType(Me.dgpendientes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents dgpendientes As DataGridView
    Friend WithEvents Label1 As Label
    Friend WithEvents btnmarcartodo As Button
    Friend WithEvents btnconsultar As Button
    Friend WithEvents lbltotalcomprobantes As Label
    Friend WithEvents cmbcomprobantes As ComboBox
    Friend WithEvents btnrefrescar As Button
End Class
