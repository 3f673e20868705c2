''' <summary>
''' The finished estimate handed on by frmBrowser, mapped into the report that the TRA stand-in
''' holds; results are read from the report's file.
''' </summary>
Public Class TransferTests
    Inherits AppTest

    ''' <summary>
    ''' Set by the first Transfer, or earlier by a test that starts Tra.exe with its own forms list,
    ''' so later transfers in a test reuse that process and report.
    ''' </summary>
    Private report As String

    Public Sub New()
        ' Runs after AppTest's constructor deleted Swift.ini, so every test starts with the notice
        ' off unless it rewrites the options.
        SaveOptions("NoShowNotice=1")
    End Sub

    Private Shared Sub SaveOptions(ParamArray lines() As String)
        ' Replaces the whole file, so any option not listed is absent rather than kept.
        IO.File.WriteAllLines(IO.Path.Combine(Bin, "Swift.ini"), {"[Options]"}.Concat(lines))
    End Sub

    Private Function Transfer(ByVal estimate As String, ParamArray steps() As Action) As String()
        If report Is Nothing Then report = StartTra()
        ' InitGlobals and ResetMapping give a fresh program state; ResetMapping nulls every static
        ' field of XmlModule.
        InitGlobals()
        ResetMapping()
        Return TransferAgain(estimate, steps)
    End Function

    ''' <summary>Another transfer in the same run of the program, after the first.</summary>
    Private Function TransferAgain(ByVal estimate As String, ParamArray steps() As Action) As String()
        ' TransferEstimate is RunUi's start, so any notice or box it raises is handled there; the
        ' report file is read only after RunUi returns.
        RunUi(Sub() Forms.frmBrowser.TransferEstimate(estimate), steps)
        Return IO.File.ReadAllLines(report)
    End Function

    Private Shared Function SiteBuilt(ParamArray details() As XElement) As XElement
        ' Details are inserted between the kitchen line and the CustomID 16 total, so detail rows
        ' follow the estimate's own lines.
        Return <RE7Estimate ConstTypeID="1" PropertyOwner="J. Doe" PropertyAddress="1420 Larkspur Lane" CostAsOf="12/2026"
                   QualityValue="3.5" ConditionValue="4" Style1ID="1" Style1Percent="100" TotalFloorArea="1500">
                   <CostAdj Override="0" StoryHeight="8"/>
                   <Group GroupID="1" GroupTypeID="1"><System SystemID="1"><Component ComponentID="105" Percent="100"/></System></Group>
                   <EstimateResult ResultType="2">
                       <ResultLine CustomID="8" Description="Kitchen" Unit="1" Cost="9000" Total="9000"/>
                       <%= details %>
                       <ResultLine CustomID="16" Unit="1500" Cost="95" Total="142500"/>
                       <ResultLine CustomID="24" Description="Local multiplier" Total="1.1"/>
                   </EstimateResult>
               </RE7Estimate>
    End Function

    Private Shared Function Manufactured() As XElement
        Return <RE7Estimate ConstTypeID="2" PropertyOwner="J. Doe" QualityValue="2" ConditionValue="3" Style1ID="13"
                   Style1Width="14" Style1Length="60" TotalFloorArea="900">
                   <Group GroupID="1" GroupTypeID="1"><System SystemID="1"><Component ComponentID="190" Percent="100"/></System></Group>
                   <Group GroupTypeID="10" TagalongWidth="8" TagalongLength="10"/>
                   <EstimateResult ResultType="2">
                       <ResultLine CustomID="17" Unit="920" Cost="60" Total="55200"/>
                       <ResultLine CustomID="25" Description="A&amp;T" Total="1.25"/>
                   </EstimateResult>
               </RE7Estimate>
    End Function

    Private Shared Function Details(ByVal count As Integer) As XElement()
        ' Numbered from 1 with a total of 2 each, so a test can tell which detail lands on which
        ' row.
        Return (From n In Enumerable.Range(1, count) Select <ResultLine CustomID="0" DetailLevel="1" Description=<%= "Detail " & n %> Unit="1" Cost="2" Total="2"/>).ToArray()
    End Function

    ''' <summary>
    ''' Each expected line must appear whole somewhere in the file, in any order; other lines are
    ''' ignored.
    ''' </summary>
    Private Shared Sub AssertHas(ByVal lines() As String, ParamArray expected() As String)
        For Each line As String In expected
            Assert.Contains(line, lines)
        Next
    End Sub

    <Fact>
    Public Sub SiteBuiltEstimateFillsThe1007AndTheCostApproach()
        Dim lines() As String = Transfer(SiteBuilt().ToString())
        Assert.Empty(Shown)
        ' The cost approach price is the base cost times the local multiplier: 95 × 1.1 = 104.5,
        ' and 1500 × 104.5 = 156750.
        AssertHas(lines, "Execute=[RunMacro(Launch(""1007""))]", "1007|6|1=J. Doe", "1007|7|1=1420 Larkspur Lane",
                  "1007|10|2=Average/Good", "1007|11|1=One Story 100.00%", "1007|12|1=Frame, Siding 100%", "1007|14|2=Good",
                  "1007|30|1=Kitchen", "1007|38|1=1500", "1007|38|2=95", "1007|38|3=142500",
                  "~COST_SOURCE=Marshall & Swift - Swift Estimator", "~COST_EFF_DATE=12/2026",
                  "III,5003=Quality Rating = Average/Good.  See Marshall & Swift Square Foot Appraisal addendum for additional details.",
                  "LQ,5001,002,0,QTY,G3,~SQFT=1500", "LQ,5001,002,0,QTY,G3,~PRICE_PER=104.5", "LQ,5001,012,01=156750")
    End Sub

    <Fact>
    Public Sub ManufacturedEstimateFillsThe1007MHAndTheMFHForm()
        Dim lines() As String = Transfer(Manufactured().ToString())
        Assert.Empty(Shown)
        ' The singlewide is 14 × 60 = 840 of 920 units, 91.30%; the MFH unit cost is 60 / 1.25 =
        ' 48, and 920 × 48 = 44160.
        AssertHas(lines, "Execute=[RunMacro(Launch(""1007MH""))]", "1007MH|8|1=J. Doe", "1007MH|12|2=Fair", "1007MH|12|3=920",
                  "1007MH|13|1=Singlewide 91.30%, Tagalong 0.00%", "1007MH|14|1=Vinyl Lap 100%", "1007MH|37|1=920", "1007MH|49|2=1.25",
                  "MFH|140|2=X", "MFH|141|1=Marshall & Swift", "MFH|143|1=920", "MFH|143|2=48", "MFH|143|3=44160", "MFH|151|1=1.25")
    End Sub

    <Fact>
    Public Sub DetailRowsPastTheFormOpenThe1007AAddendum()
        Dim lines() As String = Transfer(SiteBuilt(Details(20)).ToString())
        Assert.Empty(Shown)
        ' Rows 64 to 81 take details 1 to 18; details 19 and 20 go to addendum rows 13 and 14,
        ' followed by a total row carrying the kitchen's 9000.
        AssertHas(lines, "1007|64|1=Detail 1", "1007|81|1=Detail 18", "1007|81|4=2", "Execute=[RunMacro(Launch(""1007A""))]",
                  "1007A|6|1=J. Doe", "1007A|13|1=Detail 19", "1007A|14|1=Detail 20", "1007A|15|1=Total for line 8", "1007A|15|4=9000")
    End Sub

    <Theory>
    <InlineData("manufactured", "1007MH|12|3=920")>
    <InlineData("addendum", "1007A|13|1=Detail 19")>
    <InlineData("detail last", "1007|65|1=Total for line 24")>
    Public Sub MappingAgainInTheSameRunWritesTheSameFields(ByVal estimate As String, ByVal expected As String)
        Dim xml As XElement = If(estimate = "manufactured", Manufactured(), SiteBuilt(Details(If(estimate = "addendum", 20, 0))))
        ' Appended after the multiplier line, so the detail follows CustomID 24.
        If estimate = "detail last" Then xml.Element("EstimateResult").Add(Details(1))
        Dim first() As String = Transfer(xml.ToString())
        AssertHas(first, expected)
        ' TransferAgain skips InitGlobals and ResetMapping, so the second mapping sees the state
        ' left by the first.
        Dim again() As String = TransferAgain(xml.ToString())
        ' Only Execute lines may differ; every other line must match, so leftover state must not
        ' move or add fields.
        Assert.Equal(first.Where(Function(line) Not line.StartsWith("Execute=")), again.Where(Function(line) Not line.StartsWith("Execute=")))
    End Sub

    <Fact>
    Public Sub TransferOffLeavesTheCostApproachAlone()
        ' Replaces the constructor's options, keeping the notice off.
        SaveOptions("NoShowNotice=1", "TransferToCostApproach=0")
        Dim lines() As String = Transfer(SiteBuilt().ToString())
        AssertHas(lines, "1007|38|1=1500")
        Assert.DoesNotContain(lines, Function(line) line.StartsWith("~COST") OrElse line.StartsWith("LQ,"))
    End Sub

    <Theory>
    <InlineData("", "1007,", ": No XML to parse.")>
    <InlineData("<RE7Estimate", "1007,", "Deserialization Error: The data returned from Marshall & Swift are not in a recognized format.")>
    <InlineData("<RE7Estimate ConstTypeID=""7""/>", "1007,", ": Unexpected construction type (7) in xml.")>
    <InlineData("<RE7Estimate ConstTypeID=""1""/>", "1004,", ": No 1007 form in this skeleton.")>
    Public Sub TransferReportsWhatItCannotMap(ByVal estimate As String, ByVal listForms As String, ByVal message As String)
        Dim dump As String = IO.Path.Combine(Bin, "RE7Estimate.xml")
        ' Deleted first, so the file existing afterwards proves this transfer wrote it.
        IO.File.Delete(dump)
        ' Setting report here makes Transfer reuse this process; the "1004," list replaces the
        ' report's ListForms value and lacks the 1007 form.
        report = StartTra(listForms:=listForms)
        Dim lines() As String = Transfer(estimate)
        ' Expected texts starting with ": " mean a box with an empty caption.
        Assert.Contains(message, Shown(0))
        ' No Execute line means no form was launched.
        Assert.DoesNotContain(lines, Function(line) line.StartsWith("Execute="))
        ' Only the unreadable estimate is dumped to a file for the user.
        Assert.Equal(estimate = "<RE7Estimate", IO.File.Exists(dump) AndAlso IO.File.ReadAllText(dump) = estimate)
    End Sub

    <Fact>
    Public Sub NoticeShowsUntilItsCheckBoxTurnsItOff()
        ' With no lines, NoShowNotice is absent, so this transfer shows the notice.
        SaveOptions()
        Transfer(SiteBuilt().ToString(), Sub() Forms.frmNotice.chkNotice.Checked = True, Sub() Forms.frmNotice.btnOk.PerformClick())
        Assert.Contains("NoShowNotice=1", IO.File.ReadAllLines(IO.Path.Combine(Bin, "Swift.ini")))
        ' With the notice turned off, a transfer that shows it again would be left open and fail.
        Transfer(SiteBuilt().ToString())
    End Sub

End Class
