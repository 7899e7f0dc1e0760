' Stand-in for the free-selection lists of the maker's range-form library: a list of codes from a
' master with a tick box each.
Namespace Frmプリント範囲

    Public Structure 選択Data
        Public intCd As Integer
        Public strName As String
        Public blnSEL As Boolean
        Public ReadOnly Property blnTSEL As Boolean
            Get
                Return blnSEL
            End Get
        End Property
        Public ReadOnly Property blnBSEL As Boolean
            Get
                Return blnSEL
            End Get
        End Property
    End Structure

    Public Class Frm自由選択
        Inherits Form
        Public mintMax As Integer
        Public mudtSET() As 選択Data = {}
    End Class

    Public Class Frm店舗選択
        Inherits Frm自由選択
        Public ReadOnly Property mintTenpo_Max As Integer
            Get
                Return mintMax
            End Get
        End Property
        Public ReadOnly Property mudtTENPO_SET As 選択Data()
            Get
                Return mudtSET
            End Get
        End Property
    End Class

    Public Class Frm部門選択
        Inherits Frm自由選択
        Public ReadOnly Property mintBumon_Max As Integer
            Get
                Return mintMax
            End Get
        End Property
        Public ReadOnly Property mudtBUMON_SET As 選択Data()
            Get
                Return mudtSET
            End Get
        End Property
    End Class

    Public Class Frm仕入選択
        Inherits Frm自由選択
        Public ReadOnly Property mintSiire_Max As Integer
            Get
                Return mintMax
            End Get
        End Property
        Public ReadOnly Property mudtSiire_SET As 選択Data()
            Get
                Return mudtSET
            End Get
        End Property
    End Class

    Public Class Frmメーカー選択
        Inherits Frm自由選択
        Public ReadOnly Property mintmaker_Max As Integer
            Get
                Return mintMax
            End Get
        End Property
        Public ReadOnly Property mudtmaker_SET As 選択Data()
            Get
                Return mudtSET
            End Get
        End Property
    End Class

    Public Class Frm季節選択
        Inherits Frm自由選択
        Public ReadOnly Property mintKisetu_Max As Integer
            Get
                Return mintMax
            End Get
        End Property
        Public ReadOnly Property mudtKISETU_SET As 選択Data()
            Get
                Return mudtSET
            End Get
        End Property
    End Class
End Namespace
