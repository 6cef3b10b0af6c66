Imports ZXing

''' <summary>
''' The WhatsApp QR code FrmReports draws with QRCoder for a late student's mobile number,
''' decoded with ZXing.
''' </summary>
Public Class WhatsAppQrTests

    <Fact>
    Public Sub ALateStudentsMobileGivesAQrCodeOfItsWaMeAddress()
        ' This class has no constructor that resets the database, so the test starts from a new
        ' database itself.
        TestDatabase.Reset()
        AppServices.BookData.Add(New BookDetails With {
            .BookId = "77", .Name = "הספר הגנוב", .Actor = "", .Category = "", .BookType = "", .Author = "",
            .RentalDays = "14", .IsInStore = True, .Location = "", .Isbn = "", .Summary = "", .Illustrator = "",
            .RegisterDate = Date.Today})
        AppServices.StudentData.Add(New StudentDetails With {
            .StudentId = 5, .FirstName = "דנה", .LastName = "אברהם", .IdentityNumber = "", .Street = "", .Town = "",
            .Email = "", .Phone = "", .Mobile = "054-1234567", .DateIn = Date.Today, .NumberOfMovies = "0", .Status = "",
            .Utilized = "0", .ClassName = "ו2", .Memo = "", .Payment = "", .EndDate = Date.Today.AddYears(1)})
        ' The book was rented 30 days ago and is kept for 14 days, so it is 16 days late.
        AppServices.RentData.RentBooks(5, {"77"}, "admin", Date.Today.AddDays(-30))

        ' The boxes are answered so none can hang the test, and they are kept so the test can
        ' assert that none appeared.
        Using boxes As New MessageBoxes(), form As New FrmReports()
            form.Show()
            Assert.Null(form.PicWhatsup.Image)

            ' Checking the radio button loads the report by itself; no other button is pressed.
            form.RbLateBooks.Checked = True

            Assert.Empty(boxes.Texts)
            Assert.Equal(1, form.DgReports.Rows.Count)
            ' "054-1234567" becomes "+972541234567": the dash is dropped and the leading 0 gives
            ' way to +972.
            Assert.Equal("+972541234567", form.LblTo.Text)
            ' ZXing's reader returns Nothing when it finds no code in the bitmap, and then reading
            ' BarcodeFormat throws.
            Dim result = New BarcodeReader().Decode(CType(form.PicWhatsup.Image, Drawing.Bitmap))
            Assert.Equal(BarcodeFormat.QR_CODE, result.BarcodeFormat)
            Assert.Equal("https://wa.me/+972541234567", result.Text)

            ' The other reports have no mobile column, and the code goes.
            form.RbActiveRents.Checked = True
            Assert.Null(form.PicWhatsup.Image)
            form.Close()
        End Using
    End Sub
End Class
