''' <summary>The settings dialog (Shift+F5): the PDF and CSV output folders of the init settings.</summary>
Public Class FrmH2502MT_設定
    Inherits Form
End Class
