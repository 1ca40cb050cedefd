Imports System.IO
Imports Xunit

Public Class UserTests

    ''' <summary>
    ''' Fixed seed: the same seed always yields the same 400 bytes, so a template can be rebuilt for
    ''' comparison and recapture.
    ''' </summary>
    Private Shared Function NewTemplate(seed As Integer) As Byte()
        Dim t(399) As Byte
        Call New Random(seed).NextBytes(t)
        Return t
    End Function

    ' Another capture of the same finger: a few bytes differ from the enrolled template.
    Private Shared Function Recapture(t As Byte()) As Fingerprint
        Dim live = CType(t.Clone(), Byte())
        ' Inverts every 25th byte, indexes 0, 25, … 375: 16 of the 400 bytes differ.
        For i = 0 To live.Length - 1 Step 25
            live(i) = CByte(live(i) Xor &HFF)
        Next
        Return New Fingerprint(live, Nothing, 2, 0)
    End Function

    ' The string mdlQuery_Mitarbeiter.GetFingerprints builds from a mitarbeiter_fp row.
    Private Shared Function Stored(finger As FingerType, template As Byte()) As String
        Using ms As New MemoryStream(), bmp As New Bitmap(6, 4)
            bmp.Save(ms, Imaging.ImageFormat.Png)
            ' Five underscore-separated fields: finger number, Base64 template, Base64 PNG of a
            ' 6×4 image, then 3 and 57, which come back as NFIQ and Score.
            Return CInt(finger) & "_" & Convert.ToBase64String(template) & "_" & Convert.ToBase64String(ms.ToArray()) & "_3_57"
        End Using
    End Function

    <Fact>
    Public Sub AddFingerPrintStringTakesOnlyFiveFields()
        Dim u As New User(1)
        Dim s = Stored(FingerType.RightIndex, NewTemplate(1))
        ' Six fields and four fields are both rejected and add nothing.
        Assert.False(u.AddFingerPrintString(s & "_9"))
        Assert.False(u.AddFingerPrintString(s.Substring(0, s.LastIndexOf("_"c))))
        Assert.Empty(u.Fingers)

        Assert.True(u.AddFingerPrintString(s))
        ' A second template for the same finger joins the existing finger rather than adding
        ' another, giving one finger with two prints.
        Assert.True(u.AddFingerPrintString(Stored(FingerType.RightIndex, NewTemplate(2))))
        Dim f = u.Fingers.Single()
        Assert.Equal(FingerType.RightIndex, f.FingerType)
        Assert.Equal(NewTemplate(1), f.Fingerprints(0).Template)
        Assert.Equal(New Size(6, 4), f.Fingerprints(0).Image.Size)
        Assert.Equal(3, f.Fingerprints(0).NFIQ)
        Assert.Equal(57, f.Fingerprints(0).Score)
        Assert.Equal(2, f.Fingerprints.Count)
    End Sub

    <Fact>
    Public Sub ToDataStringsRoundTrips()
        Dim rows = {Stored(FingerType.LeftThumb, NewTemplate(1)), Stored(FingerType.LeftThumb, NewTemplate(2)),
                      Stored(FingerType.RightRing, NewTemplate(3))}
        Dim u As New User(1)
        For Each s In rows
            u.AddFingerPrintString(s)
        Next
        ' Strings come back in the order added, the two LeftThumb prints still side by side.
        Assert.Equal(rows, u.ToDataStrings())
    End Sub

    <Fact>
    Public Sub VerifyFindsTheMatchingFingerAndUserOnly()
        Dim users As New UserList
        Dim anna = users.AddUser(7)
        anna.AddFingerPrintString(Stored(FingerType.LeftThumb, NewTemplate(1)))
        anna.AddFingerPrintString(Stored(FingerType.RightIndex, NewTemplate(2)))
        Dim bernd = users.AddUser(8)
        bernd.AddFingerPrintString(Stored(FingerType.RightIndex, NewTemplate(3)))
        Dim fpm As New FingerPrintManager

        Assert.Equal(FingerType.RightIndex, anna.VerifyUser(Recapture(NewTemplate(2)), fpm).FingerType)
        Assert.Same(bernd, users.VerifyUser(Recapture(NewTemplate(3)), fpm))
        Assert.Same(anna, users.VerifyUser(Recapture(NewTemplate(1)), fpm))

        Dim foreign = Recapture(NewTemplate(4))
        ' Seed 4 was never enrolled, so neither the single user nor the list finds a match.
        Assert.Null(anna.VerifyUser(foreign, fpm))
        Assert.Null(users.VerifyUser(foreign, fpm))
    End Sub

End Class
