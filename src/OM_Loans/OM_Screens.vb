Namespace OM_Loans

    ' The object managers of the screens: each names its key fields and the tables it keeps
    ' (OMBase holds the machinery; the screens' own rules are in Rules/).

    Partial Public Class OM_AcctPayOuts
        Inherits OMBase
        Public Sub New()
            ' The key string joins field names with "|" and the table list joins table names with
            ' commas; every constructor below follows the same forms.
            MyBase.New("BrID|PrdID|AcctID", "SAM_tAcctPayOuts")
        End Sub
    End Class

    Partial Public Class OM_AcctSchDetl
        Inherits OMBase
        Public Sub New()
            ' The second string names the schedule table that the revision rules write; the third
            ' names LON_tInstEnt and LON_tAcctBaln, which AcctSchDetl.vb only reads (IntVariance,
            ' IntVarRate, LnAmt, TenureMonths, TotOS).
            MyBase.New("BrID|PrdID|AcctID", "LON_tAcctSchDetl", "LON_tInstEnt,LON_tAcctBaln")
        End Sub
    End Class

    Partial Public Class OM_CollDetl
        Inherits OMBase
        Public Sub New()
            ' The list holds LON_tCollatDetl and every table in Collateral.vb's StrSections, into
            ' which UIEvent_TXTColl_ID copies a stored collateral; OMMessage.SetFld skips any
            ' table the dataset lacks.
            MyBase.New("BrID|PrdID|AcctID", "LON_tCollatAcctLink,LON_tCollatDetl,LON_tCollatProp,LON_tCollatAMDetl,LON_tCollatPSDetl,LON_tConsArtDetl,LON_tStkTrdDetl,LON_tFurnMchDetl,LON_tCollatDocuments")
        End Sub
    End Class

    Partial Public Class OM_AcctCreation
        Inherits OMBase
        Public Sub New()
            ' The jewel and lien rules of JewelLoan.vb write LON_tInstEnt, LON_tJLRate and
            ' SAM_tLienRefDet from this list; the third argument puts a column name in parentheses
            ' after its table.
            MyBase.New("BrID|PrdID|AcctID", "LON_tInstEnt,SAM_tAddDetl,LON_tAcctCharges,LON_tJLRate,LON_tJLDetl,SAM_tLienRefDet", "CUS_tCusMst(CusID)")
        End Sub
    End Class

    Partial Public Class OM_InPrincipal
        Inherits OMBase
        Public Sub New()
            ' Keyed by customer rather than account, unlike OM_RiskAssessment, which lists the
            ' same two tables.
            MyBase.New("BrID|PrdID|CusID", "BRS_tInstEnt,Lon_select")
        End Sub
    End Class

    Partial Public Class OM_RiskAssessment
        Inherits OMBase
        Public Sub New()
            MyBase.New("BrID|PrdID|AcctID", "BRS_tInstEnt,Lon_select")
        End Sub
    End Class

    Partial Public Class OM_LON_ERT
        Inherits OMBase
        Public Sub New()
            ' OM_LON_ERT, OM_LON_SecValue and OM_LON_Insurance pass identical arguments and differ
            ' only by class.
            MyBase.New("BrID|PrdID|AcctID", "SAM_tERT")
        End Sub
    End Class

    Partial Public Class OM_LON_SecValue
        Inherits OMBase
        Public Sub New()
            MyBase.New("BrID|PrdID|AcctID", "SAM_tERT")
        End Sub
    End Class

    Partial Public Class OM_LON_Insurance
        Inherits OMBase
        Public Sub New()
            MyBase.New("BrID|PrdID|AcctID", "SAM_tERT")
        End Sub
    End Class

    Partial Public Class OM_LON_SecTDS
        Inherits OMBase
        Public Sub New()
            ' Passes the same third argument as OM_AcctCreation, with the first three tables of
            ' its list.
            MyBase.New("BrID|PrdID|AcctID", "LON_tInstEnt,SAM_tAddDetl,LON_tAcctCharges", "CUS_tCusMst(CusID)")
        End Sub
    End Class

    Partial Public Class OM_LetterOfCredit
        Inherits OMBase
        Public Sub New()
            MyBase.New("BrID|PrdID|AcctID", "LON_tLCCreation,SAM_tAddDetl")
        End Sub
    End Class

    Partial Public Class OM_LnApplnReg
        Inherits OMBase
        Public Sub New()
            ' Keyed by LANo in place of an account ID.
            MyBase.New("BrID|PrdID|LANo", "LON_tLnApplnReg,LON_tLnApplnRegDetl,SAM_tAddDetl")
        End Sub
    End Class

    Partial Public Class OM_LoanSarfaesi
        Inherits OMBase
        Public Sub New()
            ' The second argument is empty; OM_LoanSuit and OM_LoanMort pass the same three
            ' arguments.
            MyBase.New("BrID|PrdID|AcctID", "", "LON_tInstEnt")
        End Sub
    End Class

    Partial Public Class OM_LoanSuit
        Inherits OMBase
        Public Sub New()
            MyBase.New("BrID|PrdID|AcctID", "", "LON_tInstEnt")
        End Sub
    End Class

    Partial Public Class OM_LoanMort
        Inherits OMBase
        Public Sub New()
            MyBase.New("BrID|PrdID|AcctID", "", "LON_tInstEnt")
        End Sub
    End Class

    Partial Public Class OM_PDCScreen_NEW
        Inherits OMBase
        Public Sub New()
            ' Its key names BRSPrdId and BRSAcctId in place of PrdID and AcctID.
            MyBase.New("BrID|BRSPrdId|BRSAcctId", "BRS_tBillsReceivDet,BRS_tInstrAcctLink,SAM_tPDC")
        End Sub
    End Class

End Namespace

Namespace DALCommon

    ' The EMI calculator's object manager: its page gives it the screen's schema and calls nothing else
    Public Class ClsDAL_RepayCalc
        ''' <summary>
        ''' Set only through ScrXmlSchema, which has no getter.
        ''' </summary>
        Private StrScrXmlSchema As String
        Public WriteOnly Property ScrXmlSchema As String
            Set(ByVal value As String)
                StrScrXmlSchema = value
            End Set
        End Property
    End Class

End Namespace
