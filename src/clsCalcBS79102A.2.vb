Option Strict Off
Option Explicit On
Partial Public Class clsCalcBS79102A

    ''' <summary>
    ''' Stress intensity factors of the flaw at node mfCnt - 1 (primary mfKIpCalc, secondary
    ''' mfKIsCalc and their sum mf_KIstressIntense, at the surface (1) and deepest point (2)),
    ''' worked out by the fatigue module's SIF routines in their fracture mode from this
    ''' assessment's geometry, stresses and the corrections of FracCorrection.
    ''' </summary>
    Private Sub FracCheckFlawType(ByRef bContinue As Boolean)
        With cCalcFtg
            .mbFracture = True
            .miFlawType = miFlawType
            .miFlawOrientation = miFlawOrientation
            .miFlawLocation = miFlawLocation
            .miSectionType = miSectionType
            .miFlawLen = miFlawLen
            .miFracGeoOpts = miFracGeoOpts
            .miCSLoading = miCSLoading
            .miCSINOUT = miCSINOUT
            .miLoadType = miLoadType
            .miCurrNode = miCurrNode
            .mfCnt = mfCnt
            .md_aDepth = gd_aDepth
            .md_cLength = md_cLength
            ' The embedded flaw routines read the sizes from the growth lists also in a fracture run.
            .md_alaDepth = New System.Collections.ArrayList(gd_aDepth)
            .md_alcLength = New System.Collections.ArrayList(md_cLength)
            .mf_atRatio = mf_atRatio
            .mf_acRatio = mf_acRatio
            .mf_ateff = mf_ateff
            .mf_teff = mf_teff
            .mfPipeDForm = mfPipeDForm
            .mfWallThickForm = mfWallThickForm
            .mfPlateWidthForm = mfPlateWidthForm
            .mf_Geo_L_p_Form = mf_Geo_L_p_Form
            .mfFlawDepthLp = mfFlawDepthLp
            .mfPoisson = mfPoisson
            .mfMaxMembrane = mfMaxMembrane
            .mfMaxBending = mfMaxBending
            .mfMaxMembrane2 = mfMaxMembrane2
            .mfMaxBending2 = mfMaxBending2
            .mfMembraneStress = mfMembraneStress
            .mfBendingStress = mfBendingStress
            .mfSecondMem = mfSecondMem
            .mfSecondBend = mfSecondBend
            .mf_ktm = mf_ktm
            .mf_ktb = mf_ktb
            .mf_km = mf_km
            .mf_Mkm = mf_Mkm
            .mf_Mkb = mf_Mkb
            .mbWeldToeSCF = mbWeldToeSCF
            .mfMkmSurface = mfMkmSurface
            .mfMkbSurface = mfMkbSurface
            .mfMkmDeep = mfMkmDeep
            .mfMkbDeep = mfMkbDeep
            .mfMbulge = mfMbulge
            .mfFiniteWidth = mfFiniteWidth
            .mf_KIIntenseRes = mf_KIIntenseRes
            .mf_KIstressIntense = mf_KIstressIntense
            .mfKIpCalc = mfKIpCalc
            .mfKIsCalc = mfKIsCalc

            .FtgCalculations(bContinue)

            mf_KIstressIntense = .mf_KIstressIntense
            mf_KIIntenseRes = .mf_KIIntenseRes
            mfKIpCalc = .mfKIpCalc
            mfKIsCalc = .mfKIsCalc
            mfMkmSCalc = .mfMkmSCalc
            mfMkbSCalc = .mfMkbSCalc
            mfMkmDCalc = .mfMkmDCalc
            mfMkbDCalc = .mfMkbDCalc
            miEmbedSurfIndex = .miEmbedSurfIndex
            If Not bContinue Then
                msBatchQA = .msBatchQA
                msFracStatus = .msFracStatus
                mbFracCalced = .mbFracCalced
            End If
        End With
    End Sub

End Class
