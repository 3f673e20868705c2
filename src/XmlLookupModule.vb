' Turns codes and adjustment values from the loaded cost estimate into display text.
' AdjustmentValue reads a named property from the CostAdj entries of XmlModule.costXml by
' reflection, preferring a non-empty override entry over the default entry; the other functions
' map code strings or numeric ratings to fixed descriptions. Unmatched input gives an empty
' string, or 0 for GetRegionAcross, after pausing in the debugger when bIDE is set.
Imports Branevik.Lib.Tra.Core.Util

Module XmlLookupModule
    ''' <summary>
    ''' attrName must match a property name of RE7EstimateCostAdj exactly, since GetProperty looks
    ''' it up case-sensitively; an unknown name is skipped rather than raising an error.
    ''' </summary>
    Function AdjustmentValue(attrName As String) As String
        Dim adjDefault As RE7EstimateCostAdj = Nothing
        Try
            For Each adjustment As RE7EstimateCostAdj In XmlModule.costXml.CostAdj
                ' The first entry with Override "2" whose property is non-empty wins at once; an
                ' override entry with an empty value does not stop the search.
                If adjustment.Override = "2" Then
                    Dim prop As Reflection.PropertyInfo = adjustment.GetType.GetProperty(attrName)
                    If prop IsNot Nothing Then
                        Dim value As String = prop.GetValue(adjustment, Nothing)
                        If value IsNot Nothing AndAlso value.Length > 0 Then Return value
                    End If
                ElseIf adjustment.Override = "0" Then
                    ' If several entries have Override "0", the last one seen becomes the
                    ' fallback.
                    adjDefault = adjustment
                End If
            Next adjustment
            ' The fallback value is returned even when empty. Example: entries (Override "0",
            ' value "A") and (Override "2", value "") give "A", while an added (Override "2",
            ' value "B") anywhere in the list gives "B".
            If adjDefault IsNot Nothing Then
                Dim prop As Reflection.PropertyInfo = adjDefault.GetType.GetProperty(attrName)
                If prop IsNot Nothing Then
                    Dim value As String = prop.GetValue(adjDefault, Nothing)
                    If value IsNot Nothing Then Return value
                End If
            End If
        Catch ex As Exception
            ' Any exception, such as CostAdj or costXml being Nothing, lands here, and control
            ' then reaches the empty-string return.
            If bIDE Then Stop
        End Try
        Return String.Empty
    End Function

    Function ConditionDescription(ByVal conditionValue As String) As String
        ' CSng parses with the current culture and raises an exception for text that is not a
        ' number; nothing here catches it, so callers must pass a numeric string.
        Dim fvalue As Single = CSng(conditionValue)
        ' Whole ratings 1 to 6 get a single word and values between two whole numbers get a pair:
        ' 2.5 fails the tests for 1, below 2 and 2, then meets below 3 and returns "Badly
        ' Worn/Average". Values below 1 land in "Worn Out/Badly Worn" and values above 6 fall
        ' through to the empty result.
        If fvalue = 1.0 Then
            Return "Worn Out"
        ElseIf fvalue < 2.0 Then
            Return "Worn Out/Badly Worn"
        ElseIf fvalue = 2.0 Then
            Return "Badly Worn"
        ElseIf fvalue < 3.0 Then
            Return "Badly Worn/Average"
        ElseIf fvalue = 3.0 Then
            Return "Average"
        ElseIf fvalue < 4.0 Then
            Return "Average/Good"
        ElseIf fvalue = 4.0 Then
            Return "Good"
        ElseIf fvalue < 5.0 Then
            Return "Good/Very Good"
        ElseIf fvalue = 5.0 Then
            Return "Very Good"
        ElseIf fvalue < 6.0 Then
            Return "Very Good/Excellent"
        ElseIf fvalue = 6.0 Then
            Return "Excellent"
        End If
        If bIDE Then Stop
        Return String.Empty
    End Function

    Function ExteriorWallDescription(ByVal componentID As String) As String
        ' Codes are compared as exact strings, so "101" matches but " 101" or "0101" do not, and
        ' unlisted codes such as "113" return an empty string.
        Select Case componentID
            Case "101"
                Return "Frame, Hardboard Sheets"
            Case "102"
                Return "Frame, Metal or Vinyl Siding"
            Case "103"
                Return "Frame, Plywood"
            Case "104"
                Return "Frame, Plywood or Hardboard"
            Case "105"
                Return "Frame, Siding"
            Case "106"
                Return "Frame, Siding, Metal"
            Case "107"
                Return "Frame, Siding, Vinyl"
            Case "108"
                Return "Frame, Siding, Wood"
            Case "109"
                Return "Frame, Stucco"
            Case "110"
                Return "Frame, Stucco or Siding"
            Case "111"
                Return "Frame, Synthetic Plaster (EIFS)"
            Case "112"
                Return "Frame, Wood Shake"
            Case "114"
                Return "Frame, Wood Shingle"
            Case "115"
                Return "Rustic Log"
            Case "116"
                Return "Siding/Shingle"
            Case "117"
                Return "Frame, Cement Fiber"
            Case "118"
                Return "Frame, Cement Fiber Siding"
            Case "119"
                Return "Frame, Cement Fiber Sheet"
            Case "131"
                Return "Veneer, Brick"
            Case "133"
                Return "Veneer, Masonry"
            Case "134"
                Return "Veneer, Stone"
            Case "161"
                Return "Masonry, Adobe Block"
            Case "162"
                Return "Masonry, Common Brick"
            Case "163"
                Return "Masonry, Concrete Block"
            Case "165"
                Return "Masonry, Face Brick"
            Case "166"
                Return "Masonry, Face Brick or Stone"
            Case "167"
                Return "Masonry, Poured Concrete (SIP Forming)"
            Case "168"
                Return "Masonry, Stone on Block"
            Case "169"
                Return "Masonry, Stucco on Block"
            Case "181"
                Return "Aluminum Sheet"
            Case "182"
                Return "Aluminum Lap"
            Case "183"
                Return "Cement Fiber Sheet"
            Case "184"
                Return "Cement Fiber Lap"
            Case "185"
                Return "Hardboard Sheet"
            Case "186"
                Return "Hardboard Lap"
            Case "187"
                Return "Log Siding"
            Case "188"
                Return "Plywood with Batts"
            Case "189"
                Return "Stucco"
            Case "190"
                Return "Vinyl Lap"
            Case "191"
                Return "Wood Lap"
            Case "192"
                Return "Aluminum"
            Case "193"
                Return "Lap"
        End Select
        If bIDE Then Stop
        Return String.Empty
    End Function

    Function QualityDescription(ByVal qualityValue As String) As String
        ' Uses the same ladder as ConditionDescription with the quality words: 3.5 returns
        ' "Average/Good", 0.5 returns "Low/Fair" and 7 returns an empty string.
        Dim fvalue As Single = CSng(qualityValue)
        If fvalue = 1.0 Then
            Return "Low"
        ElseIf fvalue < 2.0 Then
            Return "Low/Fair"
        ElseIf fvalue = 2.0 Then
            Return "Fair"
        ElseIf fvalue < 3.0 Then
            Return "Fair/Average"
        ElseIf fvalue = 3.0 Then
            Return "Average"
        ElseIf fvalue < 4.0 Then
            Return "Average/Good"
        ElseIf fvalue = 4.0 Then
            Return "Good"
        ElseIf fvalue < 5.0 Then
            Return "Good/Very Good"
        ElseIf fvalue = 5.0 Then
            Return "Very Good"
        ElseIf fvalue < 6.0 Then
            Return "Very Good/Excellent"
        ElseIf fvalue = 6.0 Then
            Return "Excellent"
        End If
        If bIDE Then Stop
        Return String.Empty
    End Function

    Function ResidenceDescription(ByVal residenceType As String) As String
        ' Only the codes "1" to "6" have descriptions.
        Select Case residenceType
            Case "1"
                Return "Single-family Residence"
            Case "2"
                Return "Low-rise Multiple"
            Case "3"
                Return "Town House, End Unit"
            Case "4"
                Return "Town House, Inside Unit"
            Case "5"
                Return "Duplex"
            Case "6"
                Return "Manufactured Housing"
        End Select
        If bIDE Then Stop
        Return String.Empty
    End Function

    Function StyleDescription(ByVal styleID As String) As String
        Select Case styleID
            ' A Nothing styleID also lands here, because VB string comparison treats Nothing as
            ' equal to an empty string; only construction type "2" then gives "Tagalong", and any
            ' other type leaves the Select and reaches the empty result.
            Case String.Empty
                If costXml.ConstTypeID = "2" Then
                    Return "Tagalong"
                Else
                    If bIDE Then Stop
                End If
            Case "1"
                Return "One Story"
            Case "2"
                Return "Two Story"
            Case "3"
                Return "Three Story"
            Case "4"
                Return "Split Level"
            Case "5"
                Return "1 1/2 Story Finished"
            Case "6"
                Return "1 1/2 Story Unfinished"
            Case "7"
                Return "2 1/2 Story Finished"
            Case "8"
                Return "2 1/2 Story Unfinished"
            Case "9"
                Return "3 1/2 Story Finished"
            Case "10"
                Return "3 1/2 Story Unfinished"
            Case "11"
                Return "Bi-level (Total Area)"
            Case "12"
                Return "Bi-level"
            Case "13"
                Return "Singlewide"
            Case "14"
                Return "Doublewide"
            Case "15"
                Return "Triple Wide"
            Case "16"
                Return "Quad Wide"
            Case "17"
                Return "Tagalong Singlewide"
            Case "18"
                Return "Tagalong Doublewide"
            Case "19"
                Return "Yard Improvements"
            Case Else
                If bIDE Then Stop
        End Select
        Return String.Empty
    End Function

    Function WallFrameDescription(ByVal WallEnergyAdjID As String) As String
        ' Only IDs "2" to "4" are described, and "2" is labelled as the base cost.
        Select Case WallEnergyAdjID
            Case "2"
                Return "(2 x 4) Base Cost"
            Case "3"
                Return "(2 x 6)"
            Case "4"
                Return "Wood Stresskin Panel"
            Case Else
                If bIDE Then Stop
        End Select
        Return String.Empty
    End Function

    ''' <summary>
    ''' Returns 5, 4 or 3 for the three exact region names; any other value, including Nothing or an
    ''' empty string, leaves the Integer result at its default of 0.
    ''' </summary>
    Function GetRegionAcross(ByVal Region As String) As Integer
        If Region = "Eastern" Then
            Return 5
        ElseIf Region = "Central" Then
            Return 4
        ElseIf Region = "Western" Then
            Return 3
        End If
    End Function
End Module
