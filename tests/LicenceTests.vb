Imports System.Xml.Linq
Imports elbeZa.BusinessLayer

''' <summary>
''' The licence as it stands: product keys (modGlobal's EncryptKey/DecryptKey and the check of
''' RegistrationStatus) and the purchase request file frmPurchase writes through the ADODB stand-in.
''' </summary>
Public Class LicenceTests

    ''' <summary>A key as InsertKey decodes it: EncryptKey/DecryptKey round trip; typed garbage decodes to nothing, so it is refused.</summary>
    <Fact>
    Public Sub ProductKey_DecodesEncodedKeyRefusesGarbage()
        Dim sPlain = "4C4C-UUID_2024-01-01_2099-12-31"
        Dim sKey = elviRen.modGlobal.EncryptKey(sPlain)
        Assert.Matches("^[0-9]+(-[0-9]+)*$", sKey)
        Assert.Equal(sPlain, elviRen.modGlobal.DecryptKey(sKey))
        Assert.Equal(3, Split(elviRen.modGlobal.DecryptKey(sKey), "_").Length)
        Assert.Equal("", elviRen.modGlobal.DecryptKey("ABCD-EFGH-IJKL"))
        Assert.Equal("", elviRen.modGlobal.EncryptKey(""))
    End Sub

    ''' <summary>A stored key made for another machine does not validate: the status stays demo and the key menus stay offered.</summary>
    <Fact>
    Public Sub RegistrationStatus_KeyOfAnotherMachine_NotValid()
        Dim sCS = NewSystemDatabase("otherkey")
        UseDatabase(sCS)
        Dim sFirst = Format(Today.AddDays(-1), "yyyy-MM-dd"), sLast = Format(Today.AddYears(1), "yyyy-MM-dd")
        Call New Common().UpdateRegistrationDetails(sCS, elviRen.modGlobal.EncryptText(0), elviRen.modGlobal.EncryptText(elviRen.modGlobal.EncryptKey("OTHER-MACHINE")),
            elviRen.modGlobal.EncryptText("1.1"), elviRen.modGlobal.EncryptText(sFirst), elviRen.modGlobal.EncryptText(sLast), elviRen.modGlobal.EncryptText(0))
        elviRen.modGlobal.MachineInfo.UUID = "THIS-MACHINE"

        elviRen.modGlobal.RegistrationStatus()
        Assert.False(elviRen.modGlobal.ProgramInfo.IsValidKey)
        Assert.False(elviRen.modGlobal.ProgramInfo.IsExpireVersion)
        Assert.Equal(sFirst, elviRen.modGlobal.RegistrationDetails.FirstDate)
        Assert.Equal("elviRen Status : Demo (" & Format(CDate(sFirst), "dd/MMM/yyyy") & " - " & Format(CDate(sLast), "dd/MMM/yyyy") & ")",
                     elviRen.My.Forms.frmMain.stsProgramStatusLabel.Text)
        Assert.True(elviRen.My.Forms.frmMain.mnuInsertKey.Available)
    End Sub

    ''' <summary>Purchase writes Order.DAT in the program folder with F1..F8 as frmPurchase encodes them, and the message names the file.</summary>
    <Fact>
    Public Sub Purchase_WritesOrderFileWithEightFields()
        Dim sFolder = Path.Combine(Path.GetTempPath(), "elviRen-app-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(sFolder)
        elviRen.modGlobal.gAppPath = sFolder
        elviRen.modGlobal.objGrad = New elviRen.clsGradient
        ' The machine key comes from GetMachineInfo's WMI query (stubs/WMI): this machine's /etc/machine-id
        elviRen.modGlobal.MachineInfo = Nothing
        elviRen.modGlobal.GetMachineInfo()
        Dim sUUID = elviRen.modGlobal.MachineInfo.UUID
        Assert.Equal(New Guid(File.ReadAllText("/etc/machine-id").Trim), New Guid(sUUID))
        elviRen.modGlobal.RegistrationDetails = New elviRen.modGlobal.tRegDtl With {.FirstDate = "2024-01-01", .LastDate = "2024-07-01", .ProductVersion = "1.1"}
        elviRen.modGlobal.ProgramInfo.IsValidKey = False
        Dim sMsg As String = Nothing

        Using frm As New elviRen.frmPurchase
            WhileShown(frm, Sub() frm.ShowForm(), Sub() sMsg = frm.txtPurchaseMSG.Text)
        End Using

        Dim sFile = Path.Combine(sFolder, "Order.DAT")
        Assert.True(File.Exists(sFile), sFile)
        Assert.Contains("Product Key", sMsg)
        Assert.Contains("File : " & sFolder, sMsg)
        Dim xRow = XDocument.Load(sFile).Root.Element("Rows").Element("Row")
        Dim sValues = Enumerable.Range(1, 8).Select(Function(i) elviRen.modGlobal.DecryptText(xRow.Attribute("F" & i).Value).ToString).ToArray
        Assert.Equal({"0", elviRen.modGlobal.EncryptKey(sUUID), "2024-01-01", "2024-07-01", "1.1", "NEW", "elviRen", "0"}, sValues)
        Assert.NotEqual("", sValues(1))
        Directory.Delete(sFolder, True)
    End Sub

End Class
