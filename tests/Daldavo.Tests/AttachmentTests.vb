''' <summary>
''' Attaches files to an open invoice, saves it, reopens it and removes one, checking the list box,
''' the saved XML and the files written out on reopening; a second test checks that a file of a
''' refused type is turned away. MakeFile writes the files to attach, Attach presses Add and answers
''' the file dialog, and Attached reads back the names shown.
''' </summary>
Public Class AttachmentTests
    Private Shared Function MakeFile(name As String, content As String) As String
        ' One fixed temp folder serves every test, so a file of the same name is overwritten each
        ' time.
        Dim folder = Path.Combine(Path.GetTempPath(), "daldavo-attach")
        Directory.CreateDirectory(folder)
        Dim file = Path.Combine(folder, name)
        IO.File.WriteAllText(file, content)
        Return file
    End Function

    Private Shared Sub Attach(run As ProgramRun, fees As frmFees, file As String)
        run.Click(fees.btnOtherInfoAdd)
        run.ChooseFile(fees.FileDiagAttached, file)
    End Sub

    Private Shared Function Attached(run As ProgramRun, fees As frmFees) As String()
        ' Items are reduced to file names, so the temp folder they came from doesn't enter the
        ' comparison.
        Return run.OnUi(Function() fees.lstAttached.Items.Cast(Of Object)().Select(Function(i) Path.GetFileName(CStr(i))).ToArray())
    End Function

    <Fact>
    Public Sub AttachmentsAreSavedReopenedAndRemoved()
        Dim pdf = MakeFile("survey.pdf", "%PDF-1.4 survey report")
        Dim txt = MakeFile("notes.txt", "Notes from the attending surveyor")
        Using run As New ProgramRun(Sub() ProgramRun.Place("INV-1001.xml", "Invoices"))
            Dim fees = EditInvoice(run, 0, "INV-1001")
            Attach(run, fees, pdf)
            Attach(run, fees, txt)
            Assert.Equal({"survey.pdf", "notes.txt"}, Attached(run, fees))
            Save(run, fees)
            Dim saved = LoadXml(ProgramRun.DataPath("Invoices", "INV-1001.xml"))
            ' Name and Extension are stored apart; survey and .pdf join to survey.pdf.
            Assert.Equal({"survey.pdf", "notes.txt"}, saved.SelectNodes("/invoice/AttachedFileDetails/File").Cast(Of XmlElement)().Select(Function(f) f.GetAttribute("Name") & f.GetAttribute("Extension")).ToArray())
            ' Saving leaves no Attached folder for the invoice; it appears only once the invoice
            ' is reopened, holding the files' contents as added.
            Assert.False(Directory.Exists(ProgramRun.DataPath("Attached", "INV-1001")))

            fees = EditInvoice(run, 0, "INV-1001")
            Assert.Equal({"survey.pdf", "notes.txt"}, Attached(run, fees))
            Assert.Equal("Notes from the attending surveyor", File.ReadAllText(ProgramRun.DataPath("Attached", "INV-1001", "notes.txt")))
            Assert.Equal("%PDF-1.4 survey report", File.ReadAllText(ProgramRun.DataPath("Attached", "INV-1001", "survey.pdf")))
            ' Index 0 is survey.pdf, so after the save only notes is left, its Name stored without
            ' the extension.
            run.OnUi(Sub() fees.lstAttached.SelectedIndex = 0)
            run.Click(fees.btnOtherInfoRemove)
            ProgramRun.WaitUntil(Function() Attached(run, fees).Length = 1)
            Save(run, fees)
            saved = LoadXml(ProgramRun.DataPath("Invoices", "INV-1001.xml"))
            Assert.Equal({"notes"}, saved.SelectNodes("/invoice/AttachedFileDetails/File/@Name").Cast(Of XmlNode)().Select(Function(n) n.Value).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub FileOfATypeNotAllowedIsRefused()
        Dim zip = MakeFile("photos.zip", "PK")
        Using run As New ProgramRun(Sub() ProgramRun.Place("INV-1001.xml", "Invoices"))
            Dim fees = EditInvoice(run, 0, "INV-1001")
            Attach(run, fees, zip)
            Assert.Equal("Validation: File format not supported", run.Answer())
            Assert.Empty(Attached(run, fees))
            Cancel(run, fees)
        End Using
    End Sub
End Class
