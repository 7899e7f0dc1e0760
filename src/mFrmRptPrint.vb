''' <summary>
''' The report dialog of the analysis screen. gintPrintType chooses the output: 1 preview, 2 print,
''' 3 PDF to gobjCommDB.mstrCSV_Write_File_Name, 4 print Bmp, 5 the image report.
''' </summary>
Public Class mFrmRptPrint
    Inherits Form

    Public Bmp As Bitmap
End Class
