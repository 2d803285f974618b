' Supplies target pool or spa water-chemistry values for wood-surface pools under three sanitiser
' regimes, writing each result into ByRef arguments that the caller provides. Each routine sets
' all six outputs. A positive salt ideal replaces the calcium target with 200. Indoor or outdoor
' status comes from the shared m_objPool field, which must be set before a call reaches it.
Imports ProTESTBusinessDataLayer

Partial Public Class TestIdeals

    'Variables

#Region "Wood Chemicals"
    Private Sub SetWoodOzoneIdeals(ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single,
                                   ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single,
                                   ByVal bSpa As Boolean)
        ' Only the pool branch reads m_objPool, so a spa call does not depend on it.
        If bSpa Then

            'spa
            sngpHIdealReturning = 7.4
            sngAlkalinityIdealReturning = 100
            sngCalciumIdealReturning = 100
            sngStabiliserIdealReturning = 0
        Else

            'Pool  
            sngpHIdealReturning = 7.4
            sngAlkalinityIdealReturning = 120
            sngCalciumIdealReturning = 250
            sngStabiliserIdealReturning = 0

            If Not m_objPool.Indoor Then
                'outdoor
                sngStabiliserIdealReturning = 0
            End If
        End If

        'Sanitiser
        sngSanitiserIdealReturning = 1

        ' This runs after the spa/pool choice, so it overrides both: a spa with a salt ideal of
        ' 4000 gets calcium 200 instead of 100, and a pool gets 200 instead of 250.
        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 200
        End If

        ' A weekly pH dose of zero means the caller plans no routine pH dose for this regime.
        sngpHDoseWeeklyReturning = 0

    End Sub
    ''' <summary>
    ''' There is no spa flag, so the pool figures always apply. m_objPool is read on every call.
    ''' </summary>
    Private Sub SetWoodPeroxideIdeals(ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single,
                                      ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single)

        sngpHIdealReturning = 7.4
        sngSanitiserIdealReturning = 1
        sngAlkalinityIdealReturning = 120
        sngCalciumIdealReturning = 250

        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 200
        End If

        sngStabiliserIdealReturning = 0

        If Not m_objPool.Indoor Then
            sngStabiliserIdealReturning = 0
        End If

        sngpHDoseWeeklyReturning = 0

    End Sub
    ''' <summary>
    ''' This matches the ozone routine except for the outdoor pool stabiliser target.
    ''' </summary>
    Private Sub SetWoodNature2Ideals(ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single,
                                     ByVal bSpa As Boolean)
        If bSpa Then

            'spa
            sngpHIdealReturning = 7.4
            sngAlkalinityIdealReturning = 100
            sngCalciumIdealReturning = 100
            sngStabiliserIdealReturning = 0
        Else

            'Pool  
            sngpHIdealReturning = 7.4
            sngAlkalinityIdealReturning = 120
            sngCalciumIdealReturning = 250
            sngStabiliserIdealReturning = 0

            ' An outdoor pool replaces the stabiliser 0 set above with 50, while an indoor pool
            ' keeps 0.
            If Not m_objPool.Indoor Then
                'outdoor
                sngStabiliserIdealReturning = 50
            End If
        End If

        'Sanitiser
        sngSanitiserIdealReturning = 1

        ' The salt check comes last, so it also overrides the spa calcium of 100.
        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 200
        End If

        sngpHDoseWeeklyReturning = 0
    End Sub

#End Region

End Class
