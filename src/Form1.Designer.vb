<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.conectar = New System.Windows.Forms.Button()
        Me.statusText = New System.Windows.Forms.TextBox()
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.grupo = New System.Windows.Forms.GroupBox()
        Me.directorio = New System.Windows.Forms.Label()
        Me.descargar = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.yearDate = New System.Windows.Forms.ComboBox()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.readFile = New System.Windows.Forms.TextBox()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.labelStatus = New System.Windows.Forms.Label()
        Me.loading = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.versionLabel = New System.Windows.Forms.Label()
        Me.grupo.SuspendLayout()
        CType(Me.loading, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'conectar
        '
        Me.conectar.Location = New System.Drawing.Point(145, 125)
        Me.conectar.Name = "conectar"
        Me.conectar.Size = New System.Drawing.Size(176, 51)
        Me.conectar.TabIndex = 0
        Me.conectar.Text = "Conectar"
        Me.conectar.UseVisualStyleBackColor = True
        '
        'statusText
        '
        Me.statusText.BackColor = System.Drawing.Color.White
        Me.statusText.Location = New System.Drawing.Point(387, 12)
        Me.statusText.Multiline = True
        Me.statusText.Name = "statusText"
        Me.statusText.ReadOnly = True
        Me.statusText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.statusText.Size = New System.Drawing.Size(84, 54)
        Me.statusText.TabIndex = 1
        Me.statusText.Visible = False
        '
        'SerialPort1
        '
        Me.SerialPort1.BaudRate = 115200
        Me.SerialPort1.ReadBufferSize = 40960
        '
        'grupo
        '
        Me.grupo.Controls.Add(Me.directorio)
        Me.grupo.Controls.Add(Me.descargar)
        Me.grupo.Controls.Add(Me.Label1)
        Me.grupo.Controls.Add(Me.yearDate)
        Me.grupo.Enabled = False
        Me.grupo.Location = New System.Drawing.Point(12, 270)
        Me.grupo.Name = "grupo"
        Me.grupo.Size = New System.Drawing.Size(458, 103)
        Me.grupo.TabIndex = 6
        Me.grupo.TabStop = False
        Me.grupo.Text = "Descarga de Datos"
        '
        'directorio
        '
        Me.directorio.AutoSize = True
        Me.directorio.Location = New System.Drawing.Point(21, 98)
        Me.directorio.Name = "directorio"
        Me.directorio.Size = New System.Drawing.Size(0, 17)
        Me.directorio.TabIndex = 10
        '
        'descargar
        '
        Me.descargar.Location = New System.Drawing.Point(265, 28)
        Me.descargar.Name = "descargar"
        Me.descargar.Size = New System.Drawing.Size(176, 51)
        Me.descargar.TabIndex = 9
        Me.descargar.Text = "Descargar"
        Me.descargar.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 25)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Año"
        '
        'yearDate
        '
        Me.yearDate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.yearDate.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.yearDate.FormattingEnabled = True
        Me.yearDate.Location = New System.Drawing.Point(70, 36)
        Me.yearDate.Name = "yearDate"
        Me.yearDate.Size = New System.Drawing.Size(80, 32)
        Me.yearDate.TabIndex = 6
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(13, 379)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(458, 23)
        Me.ProgressBar1.TabIndex = 7
        '
        'readFile
        '
        Me.readFile.BackColor = System.Drawing.Color.White
        Me.readFile.Location = New System.Drawing.Point(12, -6)
        Me.readFile.Multiline = True
        Me.readFile.Name = "readFile"
        Me.readFile.ReadOnly = True
        Me.readFile.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.readFile.Size = New System.Drawing.Size(108, 31)
        Me.readFile.TabIndex = 8
        Me.readFile.Visible = False
        '
        'labelStatus
        '
        Me.labelStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelStatus.Location = New System.Drawing.Point(12, 193)
        Me.labelStatus.Name = "labelStatus"
        Me.labelStatus.Size = New System.Drawing.Size(461, 58)
        Me.labelStatus.TabIndex = 9
        Me.labelStatus.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'loading
        '
        Me.loading.Image = Global.QuariRa.My.Resources.Resources._25
        Me.loading.Location = New System.Drawing.Point(220, 221)
        Me.loading.Name = "loading"
        Me.loading.Size = New System.Drawing.Size(38, 37)
        Me.loading.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.loading.TabIndex = 11
        Me.loading.TabStop = False
        Me.loading.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.QuariRa.My.Resources.Resources.Black_Pelritor__Small_
        Me.PictureBox1.Location = New System.Drawing.Point(145, 27)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(186, 51)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 10
        Me.PictureBox1.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(135, 81)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(196, 17)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Descarga de Datos Históricos"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.Label3.Location = New System.Drawing.Point(141, 409)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(153, 17)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Copyright Pelritor@2019"
        '
        'versionLabel
        '
        Me.versionLabel.AutoSize = True
        Me.versionLabel.ForeColor = System.Drawing.SystemColors.AppWorkspace
        Me.versionLabel.Location = New System.Drawing.Point(410, 409)
        Me.versionLabel.Name = "versionLabel"
        Me.versionLabel.Size = New System.Drawing.Size(51, 17)
        Me.versionLabel.TabIndex = 14
        Me.versionLabel.Text = "Label4"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(485, 428)
        Me.Controls.Add(Me.versionLabel)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.loading)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.labelStatus)
        Me.Controls.Add(Me.readFile)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.grupo)
        Me.Controls.Add(Me.statusText)
        Me.Controls.Add(Me.conectar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Text = "Pelritor IoTHub-915"
        Me.grupo.ResumeLayout(False)
        Me.grupo.PerformLayout()
        CType(Me.loading, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents conectar As Button
    Friend WithEvents statusText As TextBox
    Friend WithEvents SerialPort1 As IO.Ports.SerialPort
    Friend WithEvents FolderBrowserDialog1 As FolderBrowserDialog
    Friend WithEvents grupo As GroupBox
    Friend WithEvents yearDate As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents descargar As Button
    Friend WithEvents ProgressBar1 As ProgressBar
    Friend WithEvents directorio As Label
    Friend WithEvents readFile As TextBox
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents labelStatus As Label
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents loading As PictureBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents versionLabel As Label
End Class
