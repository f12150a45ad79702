''' <summary>
''' The buttons' images: blank placeholders, no art is drawn.
''' </summary>
Friend Module ButtonImageResources
    Friend ReadOnly Property refresh As Bitmap = New Bitmap(16, 16)
    Friend ReadOnly Property addfile As Bitmap = New Bitmap(15, 15)
    Friend ReadOnly Property disc As Bitmap = New Bitmap(16, 16)
    Friend ReadOnly Property load As Bitmap = New Bitmap(16, 16)
End Module
