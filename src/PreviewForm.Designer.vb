Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class PreviewForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Required designer variable.
    ''' </summary>
    Private components As IContainer = Nothing

    ''' <summary>
    ''' Clean up any resources being used.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso (components IsNot Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region "Windows Forms Designer generated code"
    ''' <summary>
    ''' Lays out the form with picPreview showing the image in fileToPreview.
    ''' </summary>
    Private Sub LoadPreviewForm()
        Me.picPreview = New System.Windows.Forms.PictureBox()
        CType(Me.picPreview, ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picPreview
        '
        Me.picPreview.Dock = System.Windows.Forms.DockStyle.Fill
        ' A copy in memory: Mono's PictureBox paints nothing of an image read from a JPEG file.
        Me.picPreview.Image = New System.Drawing.Bitmap(System.Drawing.Image.FromFile(Me.fileToPreview))
        Me.picPreview.Name = "picPreview"
        Me.picPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picPreview.TabStop = False
        '
        'PreviewForm
        '
        Me.ClientSize = Me.picPreview.Image.Size
        Me.Controls.Add(Me.picPreview)
        Me.Name = "PreviewForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Preview"
        CType(Me.picPreview, ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents picPreview As System.Windows.Forms.PictureBox
#End Region ' Windows Forms Designer generated code
End Class
