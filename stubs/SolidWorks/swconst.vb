' SolidWorks の相互運用アセンブリ (SolidWorks.Interop.swconst) の代用品。CAD 本体ではない。
Namespace SolidWorks.Interop.swconst
    ''' <summary>
    ''' Only some members of swSelectType_e are declared here, whereas SolidWorks defines many more.
    ''' </summary>
    Public Enum swSelectType_e
        swSelEDGES = 1
        swSelFACES = 2
        swSelSKETCHSEGS = 10
        swSelSKETCHPOINTS = 11
        swSelDRAWINGVIEWS = 12
        swSelGTOLS = 13
        swSelDIMENSIONS = 14
        swSelNOTES = 15
        swSelSECTIONLINES = 16
        swSelDETAILCIRCLES = 17
        swSelSHEETS = 19
        swSelCOMPONENTS = 20
        swSelEXTSKETCHSEGS = 24
        swSelBREAKLINES = 31
        swSelSFSYMBOLS = 35
        swSelDATUMTAGS = 36
        swSelWELDS = 38
        swSelCTHREADS = 39
        swSelDTMTARGS = 40
        swSelSKETCHHATCH = 56
        swSelDOWELSYMS = 86
        swSelANNOTATIONTABLES = 98
        swSelCENTERMARKSYMS = 100
        swSelCENTERLINES = 103
        swSelSUBSKETCHINST = 114
    End Enum
End Namespace
