Public Class NewReceiptTests
    Public Sub New()
        ResetData()
    End Sub

    <Fact>
    Public Sub PatientAndAppointmentLookupsFillTheReceipt()
        Using f = OpenForm()
            f.cmdNew.PerformClick()
            Assert.Equal("**NEW**", f.receiptno.Text)
            ' Typed MR no: name and CNIC come when focus leaves the box.
            TypeInto(f.mrno, "1001", f.cnicno)
            Assert.Equal("ALI RAZA", f.patientname.Text)
            Assert.Equal("42101-1", f.cnicno.Text)
            ' Picked in the lookup window: typing narrows the list, Enter hands back the MR no.
            Dim iListed, iNarrowed As Integer
            Answer(Sub(w)
                       Dim oFind As FindWind = w
                       iListed = oFind.FindGrid.Rows.Count
                       oFind.txtFind.Text = "FAT"
                       iNarrowed = oFind.FindGrid.Rows.Count
                       PressKey(oFind.txtFind, Keys.Enter)
                   End Sub)
            f.h_mrno.PerformClick()
            Assert.Equal({2, 1}, {iListed, iNarrowed})
            Assert.Equal("1002", f.mrno.Text)
            ' Appointment id typed: doctor, MR no and patient come from the web API.
            TypeInto(f.appid, "501", f.cnicno)
            Assert.Equal("DR. AHMED", f.drname.Text)
            Assert.Equal("1001", f.mrno.Text)
            Assert.Equal("ALI RAZA", f.patientname.Text)
            ' An unknown MR no warns.
            Press("OK")
            TypeInto(f.mrno, "999", f.cnicno)
            ' The message box can take the focus from the box once more, so the warning may repeat.
            Assert.Equal({"FindWind", "Invalid Code, Please re-enter correct one!"}, Messages.Take(2))
        End Using
    End Sub
End Class
