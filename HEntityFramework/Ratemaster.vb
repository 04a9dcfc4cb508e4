''' <summary>
''' Holds eight numbered sets of tax values as auto-implemented properties with no logic. For each
''' index from 1 to 8 there is a Tax_n, TaxN_Pro, TaxN_Rec and TaxNBasis Double plus a TaxHead_n
''' String, and the same index appears in every group. Nothing here initializes them, so unset
''' numbers read as 0 and unset heads as Nothing.
''' </summary>
Public Class Ratemaster

    Property Tax_1 As Double
    Property Tax_2 As Double
    Property Tax_3 As Double
    Property Tax_4 As Double
    Property Tax_5 As Double
    Property Tax_6 As Double
    Property Tax_7 As Double
    Property Tax_8 As Double

    Property Tax1_Pro As Double
    Property Tax2_Pro As Double
    Property Tax3_Pro As Double
    Property Tax4_Pro As Double
    Property Tax5_Pro As Double
    Property Tax6_Pro As Double
    Property Tax7_Pro As Double
    Property Tax8_Pro As Double

    Property Tax1_Rec As Double
    Property Tax2_Rec As Double
    Property Tax3_Rec As Double
    Property Tax4_Rec As Double
    Property Tax5_Rec As Double
    Property Tax6_Rec As Double
    Property Tax7_Rec As Double
    Property Tax8_Rec As Double
    Property TaxHead_1 As String
    Property TaxHead_2 As String
    Property TaxHead_3 As String
    Property TaxHead_4 As String
    Property TaxHead_5 As String
    Property TaxHead_6 As String
    Property TaxHead_7 As String
    Property TaxHead_8 As String

    Property Tax1Basis As Double
    Property Tax2Basis As Double
    Property Tax3Basis As Double
    Property Tax4Basis As Double
    Property Tax5Basis As Double
    Property Tax6Basis As Double
    Property Tax7Basis As Double
    Property Tax8Basis As Double

End Class
