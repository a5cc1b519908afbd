''' <summary>
''' State shared by frmMain and frmReports: the folders and log name picked in frmMain, the league's
''' game range, and the split counters that each Generate leaves for its Create HTML.
''' </summary>
Public Module modGlobals

    Public dte As String
    Public endstring As Integer

    Public opendir As String
    Public openexport As String
    Public hrdatabase As String
    Public filespec As String

    Public lasthrnumber As Integer
    Public fbox As Integer
    Public lbox As Integer
    Public tbox As Integer

    Public idplayer As String
    Public ID As Integer
    Public passedID As String
    Public teamyear As String
    Public teamcity As String

    Public rhp, lhp As Integer
    Public first, second, third, fourth, fifth, sixth, seventh, eighth, ninth, extra As Integer
    Public noneout, oneout, twoout As Integer
    Public none, oneon, twoon, threeon, leadoff As Integer
    Public awayhomer, homehomer, multihomer, threehomer, fourhomer As Integer

End Module
