' Works out how much of one material or operation a single product needs, given its height dH,
' width dB and length dL. The row's _CalcAs picks a category, and a second field picks the formula
' within it: _CalcBy, _Glu or _LKM. Lengths are scaled by 1/1000 and areas by 1/1000000. Option
' Compare Text makes every string match on _CalcAs and _CalcBy case-insensitive. Each call uses
' only its arguments and the row, and any category or sub-case that matches nothing returns 0.
Option Compare Text

Partial Public Class frmProd
    Inherits Form

    Private Function CalcItem(ByVal DR As DataRow, ByVal dH As Double, ByVal dB As Double, ByVal dL As Double) As Double
        Dim oResult As Double = 0.0
        ' Assigning a Double to these UShort locals rounds it to a whole number. A negative value,
        ' or one above 65535, throws OverflowException, so Ceiling(...) - 1 on a zero dimension
        ' fails.
        Dim uStepB, uStepH, uBrdB, uStepL, uBrdL, uStepBA, uStepHA, uBrdH As UShort
        Dim uBrdLA As Double

        If DR("_CalcAs") = "Прочее" Then
            Select Case DR("_CalcBy")
                Case "количеству"
                    oResult = DR("_Qnt")
                Case "высоте H"
                    uStepH = DR("_Step")
                    ' A _Step of 0 means a continuous length net of _Cut. Otherwise whole pieces
                    ' are counted: dH 2100, _Cut 100 and _Step 600 give Ceiling(3.33) = 4 pieces
                    ' per _Qnt.
                    If uStepH = 0 Then
                        oResult = DR("_Qnt") * (dH - DR("_Cut")) / 1000
                    Else
                        oResult = DR("_Qnt") * Math.Ceiling((dH - DR("_Cut")) / uStepH)
                    End If
                Case "ширине B"
                    uStepB = DR("_Step")
                    If uStepB = 0 Then
                        oResult = DR("_Qnt") * (dB - DR("_Cut")) / 1000
                    Else
                        oResult = DR("_Qnt") * Math.Ceiling((dB - DR("_Cut")) / uStepB)
                    End If
                Case "длине L"
                    uStepL = DR("_Step")
                    If uStepL = 0 Then
                        oResult = DR("_Qnt") * (dL - DR("_Cut")) / 1000
                    Else
                        oResult = DR("_Qnt") * Math.Ceiling((dL - DR("_Cut")) / uStepL)
                    End If
                ' The full length L is repeated once per step across B, and _Cut is not
                ' subtracted. For example, dB 500 and _Step 200 give 3 runs, so _Qnt 1 with dL
                ' 3000 gives 9.
                Case "L с шагом по B"
                    uStepL = DR("_Step")
                    If uStepL = 0 Then
                        oResult = DR("_Qnt") * dL / 1000
                    Else
                        uStepBA = Math.Ceiling(dB / uStepL)
                        oResult = DR("_Qnt") * dL * uStepBA / 1000
                    End If
                Case "L с шагом по H"
                    uStepL = DR("_Step")
                    If uStepL = 0 Then
                        oResult = DR("_Qnt") * dL / 1000
                    Else
                        uStepHA = Math.Ceiling(dH / uStepL)
                        oResult = DR("_Qnt") * dL * uStepHA / 1000
                    End If
                ' The perimeter 2(B+L), less _Cut, is treated like the single-axis cases above.
                Case "периметру 2(B+L)"
                    uStepL = DR("_Step")
                    If uStepL = 0 Then
                        oResult = DR("_Qnt") * (2 * (dB + dL) - DR("_Cut")) / 1000
                    Else
                        oResult = DR("_Qnt") * Math.Ceiling((2 * (dB + dL) - DR("_Cut")) / uStepL)
                    End If
                ' The area cases ignore _Step and _Cut.
                Case "площади B*L"
                    oResult = dB * dL * DR("_Qnt") / 1000000
                Case "площади H*L"
                    oResult = dH * dL * DR("_Qnt") / 1000000
                Case "площади H*B"
                    oResult = dH * dB * DR("_Qnt") / 1000000
                Case "всей площади"
                    ' This is the full outer surface of the box, 2(HL + HB + BL).
                    oResult = DR("_Qnt") * (dH * dL + dH * dB + dB * dL) * 2 / 1000000
            End Select
        ElseIf DR("_CalcAs") = "Необрезной п/м" Then
            ' _Glu values 0 and 1 take the plain B×L area. Values 2 and 3 multiply it by the
            ' number of layers along H, Ceiling(dH / _StepH).
            Select Case DR("_Glu")
                Case 0, 1
                    oResult = DR("_Qnt") * dB * dL / 1000000
                Case 2, 3
                    uStepH = DR("_StepH")
                    uStepHA = Math.Ceiling(dH / uStepH)
                    oResult = DR("_Qnt") * dB * dL * uStepHA / 1000000
            End Select
        ElseIf DR("_CalcAs") = "Обрезной п/м" Then
            Select Case DR("_Glu")
                Case 0, 4
                    ' Int floors the strips per board, because plain assignment would round. With
                    ' _Bm 200, dB 45 and _PlusB 5, 200 / 50 gives 4 strips; _Qnt 10 then needs 2.5
                    ' boards.
                    ' A part no wider than the board but too wide once the allowance is added still
                    ' takes one strip per board, as in case 2.
                    If dB <= DR("_Bm") And dB + DR("_PlusB") > DR("_Bm") Then
                        uBrdB = 1
                    Else
                        uBrdB = Int(DR("_Bm") / (dB + DR("_PlusB")))
                    End If
                    ' uBrdLA is a Double, so the board count may be fractional. Unlike case 2, a
                    ' part wider than _Bm is not stopped here and makes uBrdB 0.
                    uBrdLA = DR("_Qnt") / uBrdB
                    ' Boards times board width times length give the board area. Continuing the
                    ' example above, 2.5 × 200 × 3000 / 1000000 = 1.5.
                    oResult = uBrdLA * DR("_Bm") * dL / 1000000
                Case 1
                    ' Strips here are _StepB wide rather than dB, and each part needs Ceiling(dB /
                    ' _StepB) of them. With _Bm 150, _StepB 45 and _PlusB 5, a board yields 3
                    ' strips, and dB 130 needs 3 strips.
                    uBrdL = Int(DR("_Bm") / (DR("_StepB") + DR("_PlusB")))
                    uBrdLA = DR("_Qnt") / uBrdL
                    uStepBA = Math.Ceiling(dB / DR("_StepB"))
                    oResult = uBrdLA * DR("_Bm") * dL * uStepBA / 1000000
                Case 2
                    ' After the message, oResult stays 0 and is returned.
                    If dB > DR("_Bm") Then
                        MsgBox("Деталь шире доски!", MsgBoxStyle.Critical)
                    Else
                        ' A part no wider than the board but too wide once the allowance is added
                        ' still takes one strip per board. Without this, Int(150 / 153) for _Bm
                        ' 150, dB 148 and _PlusB 5 would give 0.
                        If dB <= DR("_Bm") And dB + DR("_PlusB") > DR("_Bm") Then
                            uBrdB = 1
                        Else
                            uBrdB = Int(DR("_Bm") / (dB + DR("_PlusB")))
                        End If
                        uBrdLA = DR("_Qnt") / uBrdB
                        ' The board area is multiplied by the layer count along H.
                        uStepHA = Math.Ceiling(dH / DR("_StepH"))
                        oResult = uBrdLA * DR("_Bm") * dL * uStepHA / 1000000
                    End If
                Case 3
                    ' This case combines strips across B with layers along H.
                    uBrdB = Int(DR("_Bm") / (DR("_StepB") + DR("_PlusB")))
                    uBrdLA = DR("_Qnt") / uBrdB
                    uStepBA = Math.Ceiling(dB / DR("_StepB"))
                    uStepHA = Math.Ceiling(dH / DR("_StepH"))
                    oResult = uBrdLA * DR("_Bm") * dL * uStepBA * uStepHA / 1000000
            End Select
        ElseIf DR("_CalcAs") = "Клей" Then
            ' Glue is charged on internal joints: Ceiling(d / step) - 1 joints along each glued
            ' axis. A joint across B has face H×L, across L has face H×B, and across H has face
            ' B×L. For example, dB 130 with _StepB 45 gives 3 pieces and so 2 joints. Case 1 glues
            ' along B and L, case 2 along H and L, case 3 along all three axes, and case 4 along L
            ' only.
            Select Case DR("_Glu")
                Case 0
                    oResult = 0.0
                Case 1
                    uStepB = DR("_StepB")
                    uStepL = DR("_StepL")
                    uBrdB = Math.Ceiling(dB / uStepB) - 1
                    uBrdL = Math.Ceiling(dL / uStepL) - 1
                    oResult = DR("_Qnt") * (dH * dL * uBrdB + dH * dB * uBrdL) / 1000000
                Case 2
                    uStepH = DR("_StepH")
                    uStepL = DR("_StepL")
                    uBrdH = Math.Ceiling(dH / uStepH) - 1
                    uBrdL = Math.Ceiling(dL / uStepL) - 1
                    oResult = DR("_Qnt") * (dB * dL * uBrdH + dH * dB * uBrdL) / 1000000
                Case 3
                    uStepH = DR("_StepH")
                    uStepB = DR("_StepB")
                    uStepL = DR("_StepL")
                    uBrdH = Math.Ceiling(dH / uStepH) - 1
                    uBrdB = Math.Ceiling(dB / uStepB) - 1
                    uBrdL = Math.Ceiling(dL / uStepL) - 1
                    oResult = DR("_Qnt") * (dH * dL * uBrdB + dH * dB * uBrdL + dB * dL * uBrdH) / 1000000
                Case 4
                    uStepL = DR("_StepL")
                    uBrdL = Math.Ceiling(dL / uStepL) - 1
                    oResult = DR("_Qnt") * dH * dB * uBrdL / 1000000
            End Select
        ElseIf DR("_CalcAs") = "ЛКМ" Then
            ' _LKM chooses the coated faces: 1 is one B×L face, 2 is H×L plus B×L, 3 is both B×L
            ' faces, 4 is both H×L faces, 5 is two H×L faces plus one B×L, and 6 is all six faces.
            Select Case DR("_LKM")
                Case 0
                    oResult = 0.0
                Case 1
                    oResult = dB * dL * DR("_Qnt") / 1000000
                Case 2
                    oResult = (dH * dL + dB * dL) * DR("_Qnt") / 1000000
                Case 3
                    oResult = dB * dL * 2 * DR("_Qnt") / 1000000
                Case 4
                    oResult = dH * dL * 2 * DR("_Qnt") / 1000000
                Case 5
                    oResult = (dH * dL * 2 + dB * dL) * DR("_Qnt") / 1000000
                Case 6
                    oResult = ((dH * dB + dH * dL + dB * dL) * 2) * DR("_Qnt") / 1000000
                Case 7
                    ' _Curve is multiplied by dL in place of a face width.
                    oResult = DR("_Curve") * dL * DR("_Qnt") / 1000000
                Case 8
                    ' The perimeter 2(B+L) is multiplied by _P.
                    oResult = 2 * (dB + dL) * DR("_P") * DR("_Qnt") / 1000000
                Case 9
                    ' Only this case ignores the dimensions entirely and is not scaled: twice _S
                    ' per item.
                    oResult = DR("_S") * 2 * DR("_Qnt")
            End Select

        End If

        ' A category or sub-case that matched nothing leaves the initial 0.0.
        Return oResult

    End Function
End Class
