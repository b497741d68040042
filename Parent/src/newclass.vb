' Keeps pb1 and TabControl1 stretched to the container's client width, less two pixels, each time
' it resizes.
Imports System.Windows.Forms

Partial Public Class newclass

    Sub New()
        MyBase.New()
        InitializeComponent()
        Me.AutoSize = True
    End Sub


    Private Sub newclass_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Dim clientRect As System.Drawing.Rectangle = Me.ClientRectangle
        Dim panelSize As System.Drawing.Size

        panelSize = Me.pb1.Size
        ' Size is a structure, so a copy is changed and assigned back; a client width of 300 gives
        ' 298.
        panelSize.Width = clientRect.Width - 2
        Me.pb1.Size = panelSize

        Dim tabSize As System.Drawing.Size
        tabSize = Me.TabControl1.Size
        tabSize.Width = clientRect.Width - 2
        Me.TabControl1.Size = tabSize
    End Sub
End Class
