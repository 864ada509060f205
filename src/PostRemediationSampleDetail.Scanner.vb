' Turns the Barcode_Login scanner off or on. Turning it on also enables reader actions and sets
' I2OF5 lengths from 2 to 55 before SetParameters.
Partial Public Class PostRemediationSampleDetail
    Inherits System.Windows.Forms.Form

    Private Sub barcodeReaderOff()
        On Error Resume Next
        Barcode_Login.EnableScanner = False
    End Sub

    Private Sub barcodeReaderOn()
        ' If any step fails, it is skipped, so the later settings still run.
        On Error Resume Next
        Barcode_Login.EnableScanner = True
        Barcode_Login.Reader.Actions.Enable()
        Barcode_Login.Reader.Decoders.I2OF5.MaximumLength = 55
        Barcode_Login.Reader.Decoders.I2OF5.MinimumLength = 2
        Barcode_Login.Reader.Actions.SetParameters()
    End Sub
End Class
