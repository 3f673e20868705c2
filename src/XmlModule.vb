' Maps a loaded cost estimate (costXml) onto appraisal form fields in a host application over DDE,
' and then builds cost-approach entries from what was written. MapTo1007 and MapToMH launch their
' form, fill the header, and walk the result lines of the estimate result with ResultType "2".
' Each line's CustomID picks the fixed form row it goes to, while CustomID 0 lines become detail
' rows that spill into a 1007A addendum when the form runs out of room. The routines share module
' state: the current line, the detail row cursor and the form prefix used by SetField and
' FieldContents. MapCostApproach depends on frmID being left by an earlier MapTo1007 or MapToMH
' call, and it reads back the rows those routines filled.
Imports BRANEVIK.Lib


Module XmlModule
    ''' <summary>
    ''' Every mapping routine and helper reads this estimate directly, so it must be loaded before
    ''' any Map routine is called.
    ''' </summary>
    Public costXml As RE7Estimate

    ''' <summary>
    ''' The For Each loops in the Map routines use this module field as their loop variable, so
    ''' AddDetail, DoStandardCalc and DoSubTotal read the current result line without taking a
    ''' parameter.
    ''' </summary>
    Private rl As RE7EstimateEstimateResultResultLine

    ''' <summary>
    ''' Set to the last result line with a nonzero CustomID; CloseDetail writes its CustomID and
    ''' Total as the total row under the detail rows that followed it.
    ''' </summary>
    Private rLast As RE7EstimateEstimateResultResultLine
    ''' <summary>
    ''' True while a block of detail rows has been started and its total row has not yet been
    ''' written.
    ''' </summary>
    Private bDetail As Boolean
    ''' <summary>
    ''' Row number where the next detail or total row will be poked.
    ''' </summary>
    Private detailLine As Integer
    ''' <summary>
    ''' Last usable detail row on the form currently receiving detail rows.
    ''' </summary>
    Private detailMax As Integer
    ''' <summary>
    ''' The area fields are set by MhTotalFloorArea and read by StyleDescriptions, so
    ''' MhTotalFloorArea has to run first.
    ''' </summary>
    Private style1Area As Single
    Private style2Area As Single
    Private tagArea As Single
    Private totArea As Single
    ''' <summary>
    ''' Once True, detail rows go to the 1007A addendum and OpenAddendum refuses to open it again.
    ''' </summary>
    Private bOpenAddendum As Boolean

    ''' <summary>
    ''' Form prefix that SetField and FieldContents put on every field address; MapCostApproach also
    ''' branches on it.
    ''' </summary>
    Private frmID As String

    ''' <summary>
    ''' Fills the 1007 form: header fields and region marks first, then one pass over the result
    ''' lines that routes each line to its row by CustomID.
    ''' </summary>
    Public Sub MapTo1007()

        ' Detail rows on the 1007 itself run from row 64 to row 81.
        Const LineCount = 64
        Const LineLast = 81

        Dim n As Integer
        ' cnt(0) counts custom fixture lines and cnt(1) counts custom floor cover lines. Each
        ' allows indexes 0 to 2, so three lines are kept and any further ones are skipped.
        Dim cnt(2) As Integer

        ' On any error the handler asks UserSezOk; if it agrees, execution resumes at the
        ' statement after the failing one.
        On Error GoTo MapTo1007_Error

        If HasAddendum("1007") Then
            frmID = "1007"

            ' The form must be launched before the pokes, and frmID must be set first because
            ' SetField prefixes every address with it.
            RunMacro("Launch(""" & frmID & """)")

            SetField("6|1", costXml.PropertyOwner)
            SetField("6|2", costXml.SurveyDate)
            SetField("6|3", costXml.EstimateCode)
            SetField("7|1", costXml.PropertyAddress)
            SetField("7|2", costXml.SurveyedBy)
            SetField("8|1", costXml.PropertyCity)
            SetField("8|2", costXml.CostAsOf)
            SetField("9|1", costXml.PropertyState)
            SetField("9|2", costXml.PropertyZipcode)
            SetField("9|3", costXml.UserDefined4)
            SetField("10|1", ResidenceDescription(costXml.ResidenceTypeID))
            SetField("10|2", QualityDescription(costXml.QualityValue))
            SetField("10|3", costXml.TotalFloorArea)
            SetField("11|1", StyleDescriptions())
            SetField("11|2", CheckValue(costXml.ApartmentUnits, 1))
            SetField("12|1", ExteriorWallDescriptions())
            SetField("12|2", AdjustmentValue("StoryHeight"))
            SetField("13|2", BasementHeight())
            SetField("14|1", CheckValue(costXml.EffectiveAge, 0))
            SetField("14|2", ConditionDescription(costXml.ConditionValue))

            Dim nRegion As Integer
            ' Only the box whose number matches nRegion is marked and the others in 3..5 are
            ' blanked. A region outside 3..5 leaves all three blank.
            nRegion = GetRegionAcross(Globals.CostObj.GetRegion(costXml.PropertyZipcode))
            For n = 3 To 5
                SetField("14|" & CStr(n), IIf((n = nRegion), "X", ""))
            Next

            Dim eResult As RE7EstimateEstimateResult = Nothing

            ' Only the first result with ResultType "2" is used; any other results are ignored.
            For Each er As RE7EstimateEstimateResult In costXml.EstimateResult
                If er.ResultType = "2" Then
                    eResult = er
                    Exit For
                End If
            Next

            If eResult Is Nothing Then
                MsgBox("Can't recover estimate result.", MsgBoxStyle.Information, My.Application.Info.Title)

                If bIDE Then
                    Stop
                End If

                Exit Sub
            End If

            ' Resets the detail cursor for this form, so detail rows start at row 64 and no block
            ' is open.
            detailLine = LineCount
            detailMax = LineLast
            bDetail = False
            bOpenAddendum = False

            Dim nDetail As Integer

            For Each rl In eResult.ResultLine
                nDetail = CInt(rl.CustomID)

                ' A nonzero CustomID ends the previous detail block with its total row and makes
                ' this line the parent of the CustomID 0 lines that follow it.
                If nDetail Then
                    CloseDetail()
                    rLast = rl
                End If

                Select Case nDetail

                    Case 0

                        ' Only CustomID 0 lines with a positive DetailLevel become detail rows;
                        ' level 0 lines are dropped.
                        If rl.DetailLevel > 0 Then
                            AddDetail()
                        End If

                    Case 1                     ' lot preparation

                        ' Row 18 is left untouched when either unit or cost is zero.
                        If CSng(rl.Unit) = 0 Then Exit Select
                        If CSng(rl.Cost) = 0 Then Exit Select
                        SetField("18|1", CheckValue(rl.Factor, 0))
                        SetField("18|2", rl.Unit)
                        SetField("18|3", rl.Cost)
                        SetField("18|4", rl.Total)

                    Case 2                     ' AddOutbuildings

                        SetField("20|1", rl.Description)
                        DoStandardCalc(20, False)

                    Case 3                     ' heating & cooling methods

                        ' Clearing first removes marks left by an earlier run before one box is
                        ' set.
                        ClearBoxes("22|", 1, 4)
                        ' The EnergyAdjID bands are: below 3 marks nothing, 3 marks box 1, 4–5 box
                        ' 2, 6–7 box 3, and 8 or more box 4. For example, 5 fails "< 4" but passes
                        ' "< 6", so 22|2 gets the X.
                        Select Case CSng(AdjustmentValue("EnergyAdjID"))
                            Case Is < 3
                            Case Is < 4
                                SetField("22|1", "X")
                            Case Is < 6
                                SetField("22|2", "X")
                            Case Is < 8
                                SetField("22|3", "X")
                            Case Else
                                SetField("22|4", "X")
                        End Select
                        DoStandardCalc(21, False)

                    Case 4                     ' foundation & slope adjusts

                        ClearBoxes("24|", 1, 6)
                        ' FoundationAdjID below 3 marks nothing, 3 marks box 1, 4–5 box 2, and 6
                        ' or more box 3. HillsideAdjID "1"–"3" then marks boxes 4–6 independently.
                        Select Case CSng(AdjustmentValue("FoundationAdjID"))
                            Case Is < 3
                            Case Is < 4
                                SetField("24|1", "X")
                            Case Is < 6
                                SetField("24|2", "X")
                            Case Else
                                SetField("24|3", "X")
                        End Select
                        Select Case AdjustmentValue("HillsideAdjID")
                            Case "1"
                                SetField("24|4", "X")
                            Case "2"
                                SetField("24|5", "X")
                            Case "3"
                                SetField("24|6", "X")
                        End Select
                        DoStandardCalc(23, False)

                    Case 5                     ' seismic and wind adjusts

                        ClearBoxes("26|", 1, 7)
                        ' SeismicAdjID below 1 marks nothing, 1–2 marks box 1, 3 box 2, 4 box 3, 5
                        ' box 4, and 6 or more box 5. WindAdjID "1" or "4" marks box 6 or box 7.
                        Select Case CSng(AdjustmentValue("SeismicAdjID"))
                            Case Is < 1
                            Case Is < 3
                                SetField("26|1", "X")
                            Case Is < 4
                                SetField("26|2", "X")
                            Case Is < 5
                                SetField("26|3", "X")
                            Case Is < 6
                                SetField("26|4", "X")
                            Case Else
                                SetField("26|5", "X")
                        End Select
                        Select Case AdjustmentValue("WindAdjID")
                            Case "1"
                                SetField("26|6", "X")
                            Case "4"
                                SetField("26|7", "X")
                            Case Else
                                If bIDE Then Stop
                        End Select
                        DoStandardCalc(25, False)

                    Case 6                     ' hvac components

                        SetField("27|1", rl.Description)
                        DoStandardCalc(27, False)

                    Case 7                     ' heating and cooling

                        ClearBoxes("29|", 1, 3)
                        ' Scans every component of group "1", system "6". Each of IDs 651, 652 and
                        ' 653 marks its own box, so more than one box can end up marked.
                        For Each g As RE7EstimateGroup In costXml.Group
                            If g.GroupID = "1" Then
                                For Each s As RE7EstimateGroupSystem In g.System
                                    If s.SystemID = "6" Then
                                        For Each c As RE7EstimateGroupSystemComponent In s.Component
                                            Select Case c.ComponentID
                                                Case String.Empty
                                                Case "651"
                                                    SetField("29|1", "X")
                                                Case "652"
                                                    SetField("29|2", "X")
                                                Case "653"
                                                    SetField("29|3", "X")
                                            End Select
                                        Next
                                    End If
                                Next
                            End If
                        Next
                        DoStandardCalc(28, False)

                    Case 8 To 15               ' kitchen, bath, laund., vacuum

                        ' CustomIDs 8 to 15 land on rows 30 to 37, for example 8 + 22 = 30.
                        n = nDetail + 22
                        SetField(n.ToString & "|1", rl.Description)
                        DoStandardCalc(n, False)

                    Case 16                    ' fixtures adjusts subtotal

                        ' MapCostApproach later reads 38|1 and 38|2 from this subtotal as the main
                        ' area and its unit cost.
                        DoSubTotal(38)

                    Case 17                    ' custom fixtures

                        If cnt(0) > 2 Then
                            If bIDE Then Stop
                            Exit Select
                        End If

                        ' Custom fixtures fill rows 39, 40 and 41 (17 + 22 + cnt). They are
                        ' written with a factor column, so their totals land in column 7, which
                        ' MapCostApproach reads.
                        n = nDetail + 22 + cnt(0)
                        SetField(n.ToString & "|1", rl.Description)
                        DoStandardCalc(n, True)
                        cnt(0) += 1

                    Case 18 To 20              ' floor cover components

                        ' CustomIDs 18 to 20 land on rows 42 to 44. Their totals sit in column 6,
                        ' where MapCostApproach sums them.
                        n = nDetail + 24
                        SetField(n.ToString & "|1", rl.Description)
                        DoStandardCalc(n, False)

                    Case 21                    ' floor cover adjusts subtot.

                        DoSubTotal(45)

                    Case 22                    ' custom floor cover

                        If cnt(1) > 2 Then
                            If bIDE Then Stop
                            Exit Select
                        End If

                        ' Custom floor cover lines fill rows 46, 47 and 48 (22 + 24 + cnt), again
                        ' with totals in column 7.
                        n = nDetail + 24 + cnt(1)
                        SetField(n.ToString & "|1", rl.Description)
                        DoStandardCalc(n, True)
                        cnt(1) += 1

                    Case 23                    ' canvas subtotal

                        DoSubTotal(49)

                    Case 24, 25, 27 To 29, 31 To 33

                        ' These CustomIDs map to rows 50, 51, 53–55 and 57–59, offset by 26. The
                        ' subtotal IDs 26, 30 and 34 take rows 52, 56 and 60 in the same
                        ' numbering.
                        n = nDetail + 26
                        SetField(n.ToString & "|1", rl.Description)
                        SetField(n.ToString & "|2", rl.Total)

                    Case 26                    ' other components subtotal

                        DoSubTotal(52)

                    Case 30                    ' components with bath subtotal

                        DoSubTotal(56)

                    Case 34                    ' all components subtotal

                        DoSubTotal(60)

                    Case Else ' must be all done

                        ' Any CustomID not listed, such as one above 34, is not written anywhere.
                        If bIDE Then Stop

                End Select
            Next
            ' Writes the total row for a detail block still open after the last line.
            CloseDetail()

        Else

            MsgBox("No 1007 form in this skeleton.", MsgBoxStyle.Information, My.Application.Info.Title)

        End If

        Exit Sub

MapTo1007_Error:

        ' When UserSezOk returns False, the sub ends with no further mapping.
        If UserSezOk("MapTo1007") Then
            If bIDE Then Stop
            Resume Next

        End If

    End Sub

    ''' <summary>
    ''' Does the same job as MapTo1007 for the 1007MH form. Its header rows are shifted down by two
    ''' and its CustomID-to-row table is different.
    ''' </summary>
    Public Sub MapToMH()

        ' Detail rows on the 1007MH run from row 63 to row 80.
        Const LineCount = 63
        Const LineLast = 80

        Dim n As Integer
        Dim cnt(2) As Integer

        On Error GoTo MapToMH_Error

        If HasAddendum("1007MH") Then
            frmID = "1007MH"

            RunMacro("Launch(""" & frmID & """)")

            SetField("8|1", costXml.PropertyOwner)
            SetField("8|2", costXml.SurveyDate)
            SetField("8|3", costXml.EstimateCode)
            SetField("9|1", costXml.PropertyAddress)
            SetField("9|2", costXml.SurveyedBy)
            SetField("10|1", costXml.PropertyCity)
            SetField("10|2", costXml.CostAsOf)
            SetField("11|1", costXml.PropertyState)
            SetField("11|2", costXml.PropertyZipcode)
            SetField("11|3", costXml.UserDefined4)
            SetField("12|1", ResidenceDescription(costXml.ResidenceTypeID))
            SetField("12|2", QualityDescription(costXml.QualityValue))
            ' Must run before StyleDescriptions on the next line, because it sets style1Area,
            ' style2Area and totArea, which that function divides by.
            SetField("12|3", MhTotalFloorArea())
            SetField("13|1", StyleDescriptions())
            SetField("13|2", String.Empty)
            SetField("14|1", ExteriorWallDescriptions())
            SetField("14|2", AdjustmentValue("StoryHeight"))
            SetField("15|2", BasementHeight())
            SetField("16|1", CheckValue(costXml.EffectiveAge, 0))
            SetField("16|2", ConditionDescription(costXml.ConditionValue))

            Dim eResult As RE7EstimateEstimateResult = Nothing

            For Each er As RE7EstimateEstimateResult In costXml.EstimateResult
                If er.ResultType = "2" Then
                    eResult = er
                    Exit For
                End If
            Next

            If eResult Is Nothing Then
                MsgBox("Can't recover estimate result.", MsgBoxStyle.Information, My.Application.Info.Title)

                If bIDE Then
                    Stop
                End If

                Exit Sub
            End If

            detailLine = LineCount
            detailMax = LineLast
            bDetail = False
            bOpenAddendum = False

            Dim nDetail As Integer

            For Each rl In eResult.ResultLine
                nDetail = CInt(rl.CustomID)

                If nDetail Then
                    CloseDetail()
                    rLast = rl
                End If

                Select Case nDetail

                    Case 0

                        If rl.DetailLevel > 0 Then
                            AddDetail()
                        End If

                    Case 1                     ' lot preparation

                        If CSng(rl.Unit) = 0 Then Exit Select
                        If CSng(rl.Cost) = 0 Then Exit Select
                        SetField("20|1", CheckValue(rl.Factor, 0))
                        SetField("20|2", rl.Unit)
                        SetField("20|3", rl.Cost)
                        SetField("20|4", rl.Total)

                    Case 2                     ' energy efficient structure

                        Dim factor As Single = rl.Factor
                        If factor <> 0 Then
                            Dim sbT As New Text.StringBuilder

                            sbT.Append((factor * 100).ToString & "% of Line 1 ")
                            sbT.Append(WallFrameDescription(AdjustmentValue("WallEnergyAdjID")))
                            SetField("22|1", sbT.ToString)
                        End If

                        DoStandardCalc(22, False)

                    Case 3 To 14, 18, 19

                        ' CustomIDs 3–14 land on rows 23–34, and 18 and 19 land on rows 38 and 39,
                        ' offset by 20.
                        n = nDetail + 20
                        SetField(n.ToString & "|1", rl.Description)
                        DoStandardCalc(n, False)

                    Case 15                    ' structure quality subtotal

                        DoSubTotal(35)

                    Case 16                    ' exterior characteristics heading

                        SetField("36|1", rl.Description)
                        SetField("36|2", rl.Total)

                    Case 17                    ' exterior characteristics

                        DoSubTotal(37)

                    Case 20                    ' custom fixtures

                        If cnt(0) > 2 Then
                            If bIDE Then Stop
                            Exit Select
                        End If

                        ' Custom fixtures fill rows 40 to 42 (20 + 20 + cnt), with totals in
                        ' column 7.
                        n = nDetail + 20 + cnt(0)
                        SetField(n.ToString & "|1", rl.Description)
                        DoStandardCalc(n, True)
                        cnt(0) += 1

                    Case 21, 22

                        ' CustomIDs 21 and 22 land on rows 43 and 44.
                        n = nDetail + 22
                        SetField(n.ToString & "|1", rl.Description)
                        DoStandardCalc(n, False)

                    Case 23                    ' floor cover custom

                        If cnt(1) > 2 Then
                            If bIDE Then Stop
                            Exit Select
                        End If

                        ' Custom floor cover lines fill rows 45 to 47 (23 + 22 + cnt).
                        n = nDetail + 22 + cnt(1)
                        SetField(n.ToString & "|1", rl.Description)
                        DoStandardCalc(n, True)
                        cnt(1) += 1

                    Case 24                    ' canvas subtotal

                        DoSubTotal(48)

                    Case 25, 26, 28 To 30, 32 To 34

                        ' These CustomIDs map to rows 49, 50, 52–54 and 56–58. MapCostApproach
                        ' treats 49|2 as a multiplier.
                        n = nDetail + 24
                        SetField(n.ToString & "|1", rl.Description)
                        SetField(n.ToString & "|2", rl.Total)

                    Case 27                    ' other components subtotal

                        DoSubTotal(51)

                    Case 31                    ' components with bath subtotal

                        DoSubTotal(55)

                    Case 35                    ' all components subtotal

                        DoSubTotal(59)

                    Case Else ' must be all done

                        If bIDE Then Stop

                End Select
            Next
            CloseDetail()

        Else

            MsgBox("No 1007MH form in this skeleton.", MsgBoxStyle.Information, My.Application.Info.Title)

        End If

        Exit Sub

MapToMH_Error:

        If UserSezOk("MapTo1007") Then
            If bIDE Then Stop
            Resume Next

        End If

    End Sub

    ''' <summary>
    ''' Reads back the rows filled by the last Map call on the form named in frmID and pokes
    ''' cost-approach values into other host fields. The re7 argument supplies only the depreciation
    ''' percentages; everything else comes from costXml or the form.
    ''' </summary>
    Public Sub MapCostApproach(ByRef re7 As RE7Estimate)
        Dim lnum As Integer
        Dim units, unitcost, derivedcost As Single
        Dim s As String = String.Empty
        Dim totalArea As Single = 0

        On Error GoTo MapCostApproach_Error

        If frmID = "1007" Then

            ' These pokes go straight to DDE.Poke with full addresses, not through SetField, so
            ' they are not prefixed with frmID.
            DDE.Poke("YNQ,~COST_REPRO", String.Empty)
            DDE.Poke("YNQ,~COST_REPLACE", "X")
            DDE.Poke("~COST_SOURCE", "Marshall & Swift - Swift Estimator")
            DDE.Poke("~COST_QUALITY", costXml.QualityValue)
            DDE.Poke("~COST_EFF_DATE", FieldContents("8|2"))

            ' The quality comment is written only when field III,5003 is still empty, so existing
            ' text is never overwritten. 10|2 holds the quality description from MapTo1007.
            s = DDE.Request("III,5003")
            If String.IsNullOrEmpty(s) Then
                s = FieldContents("10|2")
                If Len(s) Then
                    DDE.Poke("III,5003", "Quality Rating = " & s & ".  See Marshall & Swift Square Foot Appraisal addendum for additional details.")
                End If
            End If

            s = FieldContents("59|2")
            If Val(s) <> 0 Then
                DDE.Poke("LQ,5001,001,0,QTY,91", s)
            End If

            ' For example, 1500 units at 100 with a regional multiplier of 1.1 gives a price per
            ' unit of 110 and a line total of 165000.
            s = FieldContents("38|1")
            units = Val(s)
            unitcost = Val(FieldContents("38|2"))

            ' 50|2 is the total on the row for CustomID 24. A zero value means no multiplier is
            ' applied anywhere below.
            Dim regmult As Single = Val(FieldContents("50|2"))
            If regmult <> 0 Then
                unitcost = unitcost * regmult
            End If

            DDE.Poke("LQ,5001,002,0,QTY,G3,~SQFT", s)
            DDE.Poke("LQ,5001,002,0,QTY,G3,~PRICE_PER", unitcost.ToString)
            DDE.Poke("LQ,5001,012,01", (units * unitcost).ToString)

            ' Runs only when the first custom fixture row has a column 7 total. Each row's unit
            ' cost is scaled by its factor and the multiplier, and the price per unit is an
            ' area-weighted average. For example, 1000 at 20 plus 500 at 10 gives 1500 units and
            ' 25000 in cost.
            If Val(FieldContents("39|7")) <> 0 Then
                totalArea = 0
                derivedcost = 0

                For lnum = 39 To 41
                    Dim factor As Single = Val(FieldContents(lnum.ToString & "|2"))
                    Dim area As Single = Val(FieldContents(lnum.ToString & "|3"))
                    unitcost = Val(FieldContents(lnum.ToString & "|4"))

                    If factor <> 0 Then
                        unitcost = unitcost * factor
                    End If

                    If regmult <> 0 Then
                        unitcost = unitcost * regmult
                    End If

                    totalArea += area
                    derivedcost += area * unitcost
                Next
                DDE.Poke("LQ,5001,003,1,QTY,G3,~DESCRIPTION", "BSMT")
                DDE.Poke("LQ,5001,003,1,QTY,G3,~SQFT", totalArea.ToString)
                ' Skipping the price when the area is zero avoids dividing by zero. The total is
                ' still poked.
                If totalArea <> 0 Then
                    DDE.Poke("LQ,5001,003,1,QTY,G3,~PRICE_PER", (derivedcost / totalArea).ToString)
                End If
                DDE.Poke("LQ,5001,013,01", derivedcost.ToString)
            End If

            ' The column 6 totals of rows 42 to 44 are scaled by the multiplier, but 51|2 is added
            ' afterwards, so it is not scaled.
            unitcost = Val(FieldContents("42|6")) + Val(FieldContents("43|6")) + Val(FieldContents("44|6"))

            If regmult <> 0 Then
                unitcost = unitcost * regmult
            End If
            unitcost += Val(FieldContents("51|2"))

            If unitcost <> 0 Then
                DDE.Poke("LQ,5001,004,1,QTY,G3,~OTHER", "Add. Components")
                DDE.Poke("LQ,5001,004,1,QTY,G3", unitcost.ToString)
            End If

            If Val(FieldContents("46|7")) <> 0 Then
                totalArea = 0
                derivedcost = 0

                For lnum = 46 To 48
                    Dim factor As Single = Val(FieldContents(lnum.ToString & "|2"))
                    Dim area As Single = Val(FieldContents(lnum.ToString & "|3"))
                    unitcost = Val(FieldContents(lnum.ToString & "|4"))

                    If factor <> 0 Then
                        unitcost = unitcost * factor
                    End If

                    If regmult <> 0 Then
                        unitcost = unitcost * regmult
                    End If

                    totalArea += area
                    derivedcost += area * unitcost
                Next
                DDE.Poke("LQ,5001,005,C,QTY,G3,~SQFT", totalArea.ToString)
                If totalArea <> 0 Then
                    DDE.Poke("LQ,5001,005,C,QTY,G3,~PRICE_PER", (derivedcost / totalArea).ToString)
                End If
                DDE.Poke("LQ,5001,014,01", derivedcost.ToString)
            End If

            DDE.Poke("LQ,5001,015,01", FieldContents("52|3"))

            s = FieldContents("53|2")
            totalArea = Val(s)
            DDE.Poke("LQ,5001,006,GD", s)

            s = FieldContents("54|2")
            totalArea += Val(s)
            DDE.Poke("LQ,5001,007,GE", s)

            s = FieldContents("55|2")
            totalArea += Val(s)
            DDE.Poke("LQ,5001,008,GF", s)

            DDE.Poke("LQ,5001,016,01", totalArea.ToString)


            DDE.Poke("LQ,5001,009,GA", FieldContents("56|3"))
            DDE.Poke("LQ,5001,010,GA", FieldContents("57|2"))

            DDE.Poke("~COST_MISC_DESCRIPTION", FieldContents("58|1"))
            DDE.Poke("~COST_MISC", FieldContents("58|2"))

            DDE.Poke("LQ,5011,010,GA", FieldContents("60|3"))


            If re7.DeprecFunctionalPct <> "" Then
                ' deprec units from flows if present
                DDE.Poke("~PHYSICAL_DEPRECIATION", re7.DeprecPhysicalPct)
                DDE.Poke("~FUNCTIONAL_DEPRECIATION", re7.DeprecFunctionalPct)
                DDE.Poke("~EXTERNAL_DEPRECIATION", re7.DeprecExternalPct)

                DDE.Poke("LQ,5001,008,GF", FieldContents("54|2"))
            End If

            ' Leaving here keeps the fallback message at the end from showing.
            Exit Sub

        ElseIf frmID = "1007MH" Then

            If HasAddendum("MFH") Then

                totalArea = Val(FieldContents("36|2"))

                Dim multiplier As Single = 1
                ' 49|2 becomes the divisor for unit costs below, and falls back to 1 when it is
                ' zero.
                totalArea = Val(FieldContents("49|2"))
                If totalArea <> 0 Then multiplier = totalArea

                DDE.Poke("MFH|140|1", String.Empty)
                DDE.Poke("MFH|140|2", "X")

                DDE.Poke("MFH|141|1", "Marshall & Swift")
                DDE.Poke("MFH|141|2", FieldContents("10|2"))
                DDE.Poke("MFH|141|3", costXml.QualityValue)

                s = DDE.Request("III,5003")
                If String.IsNullOrEmpty(s) Then

                    s = FieldContents("12|2")
                    If Len(s) Then
                        DDE.Poke("III,5003", "Quality Rating = " & s & ".  See Marshall & Swift Square Foot Appraisal addendum for additional details.")
                    End If
                End If

                s = FieldContents("58|2")
                If Val(s) <> 0 Then
                    DDE.Poke("MFH|142|1", s)
                End If

                s = FieldContents("37|1")
                units = Val(s)
                ' For example, a unit cost of 90 with a multiplier of 1.5 becomes 60.
                unitcost = Val(FieldContents("37|2")) / multiplier

                DDE.Poke("MFH|143|1", s)
                DDE.Poke("MFH|143|2", unitcost.ToString)
                DDE.Poke("MFH|143|3", (units * unitcost).ToString)

                Dim nLine As Integer
                If Val(FieldContents("40|7")) <> 0 Then
                    totalArea = 0
                    derivedcost = 0

                    nLine = 40
                    ' Rows 40 to 42 are combined with each row's factor only. Unlike the 1007
                    ' branch, no regional multiplier is applied here.
                    Do
                        Dim factor As Single = Val(FieldContents(nLine.ToString & "|2"))
                        Dim area As Single = Val(FieldContents(nLine.ToString & "|3"))
                        Dim uc As Single = Val(FieldContents(nLine.ToString & "|4"))
                        If factor <> 0 Then
                            uc = uc * factor
                        End If
                        totalArea += area
                        derivedcost += area * uc
                        nLine += 1
                    Loop Until nLine > 42
                    If totalArea Then
                        ' The description holds the total area and the average cost in fixed-point
                        ' form, for example "BSMT  1200SF @ $25.00" for 30000 over 1200.
                        DDE.Poke("MFH|147|1", "BSMT  " & totalArea.ToString & "SF @ $" & Format((derivedcost / totalArea), "f"))
                    End If

                    DDE.Poke("MFH|147|2", derivedcost.ToString)
                End If

                ' The column 6 totals of rows 38, 39, 43 and 44 are summed, and 50|2 is divided by
                ' the multiplier before it is added.
                totalArea = Val(FieldContents("38|6")) + Val(FieldContents("39|6")) + Val(FieldContents("43|6")) + Val(FieldContents("44|6"))
                totalArea += Val(FieldContents("50|2")) / multiplier

                If totalArea <> 0 Then
                    DDE.Poke("MFH|148|1", "Additional Components")
                    DDE.Poke("MFH|148|2", totalArea.ToString)
                End If

                ' Rows 45 to 47 are combined the same way as the basement rows and labelled as
                ' garage.
                If Val(FieldContents("45|7")) <> 0 Then
                    totalArea = 0
                    derivedcost = 0

                    nLine = 45
                    Do
                        Dim factor As Single = Val(FieldContents(nLine.ToString & "|2"))
                        Dim area As Single = Val(FieldContents(nLine.ToString & "|3"))
                        Dim uc As Single = Val(FieldContents(nLine.ToString & "|4"))
                        If factor <> 0 Then
                            uc = uc * factor
                        End If
                        totalArea += area
                        derivedcost += area * uc
                        nLine += 1
                    Loop Until nLine > 47
                    If totalArea Then
                        DDE.Poke("MFH|149|1", "Garage  " & totalArea.ToString & "SF @ $" & Format((derivedcost / totalArea), "f"))
                    End If

                    DDE.Poke("MFH|149|2", derivedcost.ToString)
                End If

                ' home cost
                DDE.Poke("MFH|150|1", FieldContents("48|3"))

                ' a&t cost
                DDE.Poke("MFH|151|1", multiplier.ToString)

                ' site and land location adj
                DDE.Poke("MFH|152|1", FieldContents("51|3"))

                ' deprec
                DDE.Poke("MFH|153|1", FieldContents("52|2"))

                ' lot development costs
                DDE.Poke("MFH|154|1", FieldContents("53|2"))

                ' carport
                DDE.Poke("MFH|155|1", FieldContents("54|2"))

                ' subtotal
                totalArea = Val(FieldContents("56|2")) + Val(FieldContents("57|2"))
                ' The subtotal is the sum of 56|2 and 57|2 from the form.
                DDE.Poke("MFH|157|1", totalArea.ToString)

                ' total cost
                DDE.Poke("MFH|159|1", FieldContents("59|3"))

            Else

                MsgBox("This skeleton does not contain the Manufactured Home Appraisal form.", MsgBoxStyle.Information, My.Application.Info.Title)

            End If

            Exit Sub
        End If

        ' Reached only when frmID is neither form, for example when no Map routine has run
        ' successfully.
        MsgBox("Unable to map Cost Approach Data.", MsgBoxStyle.Information, My.Application.Info.Title)

        Exit Sub

MapCostApproach_Error:

        ' When UserSezOk returns True, execution resumes at the statement after the one that
        ' failed.
        If UserSezOk("MapCostApproach") Then
            If bIDE Then Stop
            Resume Next
        End If
    End Sub

    ' -- private

    Private Sub AddDetail()

        On Error GoTo AddDetail_Error

        ' An open block only needs detailLine to stay within detailMax. A new block needs
        ' detailMax - detailLine of at least 2, so with a maximum of 81 a block can start at row
        ' 79 but not at row 80.
        Dim nAddLine As Boolean
        If bDetail Then
            nAddLine = (detailLine > detailMax)
        Else
            nAddLine = (detailMax - detailLine) < 2
        End If

        ' If more room is needed and OpenAddendum returns False, because the addendum is already
        ' open or not in the skeleton, the row is dropped.
        If (nAddLine) AndAlso (Not OpenAddendum) Then

            If bIDE Then Stop
            Exit Sub
        End If

        ' Rows go to 1007A once the addendum is open. They are poked directly because SetField
        ' would use frmID, which still names the main form.
        Dim tgt As String = IIf(bOpenAddendum, "1007A", frmID) & "|" & detailLine.ToString & "|"
        DDE.Poke(tgt & "1", rl.Description)
        ' Unit and cost are written only when both are nonzero.
        If CSng(rl.Unit) <> 0 AndAlso CSng(rl.Cost) <> 0 Then
            DDE.Poke(tgt & "2", rl.Unit)
            DDE.Poke(tgt & "3", rl.Cost)
        End If
        ' At DetailLevel "6", a nonzero factor is shown in column 4 in place of the total.
        ' Otherwise a total of zero or less is written blank.
        If rl.DetailLevel = "6" AndAlso CSng(rl.Factor) <> 0 Then
            DDE.Poke(tgt & "4", rl.Factor)
        Else
            DDE.Poke(tgt & "4", CheckValue(rl.Total, 0))
        End If

        detailLine += 1
        bDetail = True

        Exit Sub

' Errors are swallowed here, and the row cursor does not advance.
AddDetail_Error:

        If bIDE Then Stop

    End Sub

    ''' <summary>
    ''' Returns the BasementDepth adjustment when any group has GroupTypeID "9", and an empty string
    ''' otherwise.
    ''' </summary>
    Private Function BasementHeight() As String

        For Each grp As RE7EstimateGroup In costXml.Group
            If grp.GroupTypeID = "9" Then
                Return AdjustmentValue("BasementDepth")
            End If
        Next
        Return String.Empty

    End Function

    ''' <summary>
    ''' Returns the text unchanged only when its numeric value exceeds the threshold. For example,
    ''' "3" with 1 returns "3", while "0" with 0, or any non-numeric text, returns blank.
    ''' </summary>
    Private Function CheckValue(ByVal datum As String, ByVal value As Integer) As String

        If Val(datum) > value Then
            Return datum
        Else
            Return String.Empty
        End If

    End Function

    ''' <summary>
    ''' For example, ("22|", 1, 4) blanks fields 22|1 through 22|4.
    ''' </summary>
    Private Sub ClearBoxes(ByVal lineAddr As String, ByVal nStart As Integer, ByVal nEnd As Integer)

        For n As Integer = nStart To nEnd
            SetField(lineAddr & n.ToString, String.Empty)
        Next

    End Sub

    ''' <summary>
    ''' Writes "Total for line" plus the parent's CustomID, and the parent's total in column 4. It
    ''' then skips two rows, which leaves a blank row before the next block.
    ''' </summary>
    Private Sub CloseDetail()

        If bDetail Then
            ' When there is no room and no addendum can be opened, the total is not written and
            ' bDetail stays set.
            If (detailLine > detailMax) AndAlso (Not OpenAddendum) Then
                If bIDE Then Stop
                Exit Sub
            End If
            Dim tgt As String = IIf(bOpenAddendum, "1007A", frmID) & "|" & detailLine.ToString & "|"
            DDE.Poke(tgt & "1", "Total for line " & rLast.CustomID)
            DDE.Poke(tgt & "4", rLast.Total)

            detailLine += 2
            bDetail = False
        End If
    End Sub

    ''' <summary>
    ''' Writes a line with its unit and cost in columns 2 and 3, or in 3 and 4 when bFactor adds a
    ''' factor in column 2. A positive total puts "+" in the next column; a negative one puts "–"
    ''' one column further on. For example, without a factor, a total of 500 fills columns 2, 3, 4
    ''' ("+") and 6, and a total of -200 fills 2, 3, 5 ("–") and 6.
    ''' </summary>
    Private Sub DoStandardCalc(ByVal nLine As Integer, ByVal bFactor As Boolean)

        Dim tot As Single = rl.Total
        ' A zero total leaves the whole row untouched.
        If tot = 0 Then Exit Sub

        Dim tgt As String = nLine.ToString & "|"

        Dim nPtr As Integer = 2

        If bFactor Then
            SetField(tgt & nPtr.ToString, CheckValue(rl.Factor, 0))
            nPtr += 1
        End If
        SetField(tgt & nPtr.ToString, rl.Unit)
        nPtr += 1
        SetField(tgt & nPtr.ToString, rl.Cost)

        If tot > 0 Then
            nPtr += 1
            SetField(tgt & nPtr.ToString, "+")
            nPtr += 2
        Else
            nPtr += 2
            SetField(tgt & nPtr.ToString, "–")
            nPtr += 1
        End If

        SetField(tgt & nPtr.ToString, rl.Total)

    End Sub

    ''' <summary>
    ''' Writes unit, cost and total to columns 1 to 3 of a subtotal row, skipping rows whose total
    ''' is zero.
    ''' </summary>
    Private Sub DoSubTotal(ByVal nLine As Integer)

        If CSng(rl.Total) = 0 Then Exit Sub
        Dim tgt As String = nLine.ToString & "|"
        SetField(tgt & "1", rl.Unit)
        SetField(tgt & "2", rl.Cost)
        SetField(tgt & "3", rl.Total)

    End Sub

    ''' <summary>
    ''' Joins every component of group "1", system "1" as "description percent%", separated by
    ''' commas, for example "&lt;wall&gt; 60%, &lt;wall&gt; 40%". It returns an empty string if
    ''' there are none.
    ''' </summary>
    Private Function ExteriorWallDescriptions() As String

        Dim sb As New Text.StringBuilder

        For Each g As RE7EstimateGroup In costXml.Group
            If g.GroupID = "1" Then
                For Each s As RE7EstimateGroupSystem In g.System
                    If s.SystemID = "1" Then
                        For Each c As RE7EstimateGroupSystemComponent In s.Component
                            If sb.Length Then sb.Append(", ")
                            sb.Append(ExteriorWallDescription(c.ComponentID) & " " & c.Percent & "%")
                        Next
                    End If
                Next
            End If
        Next
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Adds the width times length of both styles and of every group with GroupTypeID "10", then
    ''' returns the larger of that sum and TotalFloorArea. For example, 14×60 plus a tagalong of
    ''' 8×10 gives 920, which wins over a stated 900.
    ''' </summary>
    Private Function MhTotalFloorArea() As String

        style1Area = CSng(costXml.Style1Width) * CSng(costXml.Style1Length)
        style2Area = CSng(costXml.Style2Width) * CSng(costXml.Style2Length)
        tagArea = 0

        For Each g As RE7EstimateGroup In costXml.Group
            If g.GroupTypeID = "10" Then
                tagArea += CSng(g.TagalongWidth) * CSng(g.TagalongLength)
            End If
        Next

        Dim mhArea As Single = style1Area + style2Area + tagArea
        totArea = costXml.TotalFloorArea

        If totArea < mhArea Then totArea = mhArea

        Return totArea.ToString

    End Function

    ''' <summary>
    ''' Returns False when the addendum is already open, so a full addendum gets no second one. It
    ''' also returns False when 1007A is not in the skeleton or launching it fails.
    ''' </summary>
    Private Function OpenAddendum() As Boolean

        If bOpenAddendum Then Return False

        If HasAddendum("1007A") Then
            Dim sv As String = frmID
            Try
                ' frmID is switched to 1007A only while the header is filled, so SetField targets
                ' the addendum. It is then restored for the main form.
                frmID = "1007A"
                RunMacro("Launch(""" & frmID & """)")

                SetField("6|1", costXml.PropertyOwner)
                SetField("6|2", costXml.SurveyDate)
                SetField("6|3", costXml.EstimateCode)
                SetField("7|1", costXml.PropertyAddress)
                SetField("7|2", costXml.SurveyedBy)
                SetField("8|1", costXml.PropertyCity)
                SetField("8|2", costXml.CostAsOf)
                SetField("9|1", costXml.PropertyState)
                SetField("9|2", costXml.PropertyZipcode)
                SetField("9|3", costXml.UserDefined4)

                frmID = sv
                ' Moves the detail cursor to the addendum's rows, 13 to 81.
                detailLine = 13
                detailMax = 81

                bOpenAddendum = True
            Catch ex As Exception
                frmID = sv
                If bIDE Then Stop
            End Try
        End If
        Return bOpenAddendum

    End Function

    ''' <summary>
    ''' When ConstTypeID is "2", the percentages come from the areas set by MhTotalFloorArea, for
    ''' example 840 of 920 shows "91.30%". Otherwise the stored percentages are used. The second
    ''' style is added only when the first is below 100%.
    ''' </summary>
    Private Function StyleDescriptions() As String

        Dim dArea As Single
        Dim sb As New Text.StringBuilder
        sb.Append(StyleDescription(costXml.Style1ID))
        If costXml.ConstTypeID = "2" Then
            dArea = style1Area / totArea * 100
        Else
            dArea = costXml.Style1Percent
        End If
        sb.Append(" " & Format(dArea, "N") & "%")

        If dArea < 100 Then
            sb.Append(", " & StyleDescription(costXml.Style2Id))
            If costXml.ConstTypeID = "2" Then
                dArea = style2Area / totArea * 100
            Else
                dArea = costXml.Style2Percent
            End If
            sb.Append(" " & Format(dArea, "N") & "%")
        End If
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Reads a field from the form named in frmID, returning an empty string when the request
    ''' throws.
    ''' </summary>
    Private Function FieldContents(ByVal fldaddr As String) As String

        Dim s As String = String.Empty
        Try
            s = DDE.Request(frmID & "|" & fldaddr)
        Catch ex As Exception
            If bIDE Then Stop
        End Try
        Return s

    End Function

    ''' <summary>
    ''' Pokes a field on the form named in frmID; a failed poke is ignored outside the IDE.
    ''' </summary>
    Private Sub SetField(ByVal fldAddr As String, ByVal datum As String)

        Try
            DDE.Poke(frmID & "|" & fldAddr, datum)
        Catch ex As Exception
            If bIDE Then Stop
        End Try

    End Sub

    ''' <summary>
    ''' Wraps the macro text in a "[RunMacro(...)]" command sent through DDE.Execute.
    ''' </summary>
    Private Sub RunMacro(ByVal macro As String)

        DDE.Execute("[RunMacro(" & macro & ")]")

    End Sub

End Module
