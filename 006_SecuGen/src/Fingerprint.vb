''' <summary>
''' One print of a finger: the reader's template, its image, the image quality (NFIQ) and the
''' compare score stored with it.
''' </summary>
Public Class Fingerprint
	Public ReadOnly Property Template As Byte()
	Public ReadOnly Property Image As Image
	Public ReadOnly Property NFIQ As Integer
	Public ReadOnly Property Score As Integer

	Public Sub New(template As Byte(), image As Image, nfiq As Integer, score As Integer)
		Me.Template = template
		Me.Image = image
		Me.NFIQ = nfiq
		Me.Score = score
	End Sub
End Class
