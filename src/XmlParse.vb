''' <summary>
''' Turns an estimate XML string into the module-level costXml object, then, if StartDDE succeeds,
''' passes it to a mapping routine chosen by its construction type. A cost-approach mapping can be
''' added as an extra step. If deserialization fails, the user is warned, and both the XML and the
''' exception text are written next to the executable and opened in Notepad for inspection. Empty
''' input and unknown types only produce message boxes.
''' </summary>
Module XmlParse
    Public Sub ParseXML(ByVal strXML As String, ByVal bDoCostApproach As Boolean)
        ' Nothing is treated like an empty string so that both reach the single "No XML" message
        ' below.
        If strXML Is Nothing Then
            strXML = String.Empty
        End If

        If strXML <> String.Empty Then
            Try
                Dim srcXml As New System.IO.StringReader(strXML)
                Dim xs As New System.Xml.Serialization.XmlSerializer(GetType(RE7Estimate))
                Try
                    ' costXml is shared state read by the mapping routines called later, so it
                    ' must be assigned before any of them runs.
                    costXml = CType(xs.Deserialize(srcXml), RE7Estimate)
                Catch ex As Exception
                    MsgBox("The data returned from Marshall & Swift are not in a recognized format." & vbLf & _
                    "If this problem continues, please contact technical support" & vbLf & _
                    "or check for updates to this software.", MsgBoxStyle.Critical, "Deserialization Error")
                    ' Both dump files go into the application's own directory under fixed names.
                    Dim xmlName As String = My.Application.Info.DirectoryPath & "\RE7Estimate.xml"
                    Dim errName As String = My.Application.Info.DirectoryPath & "\Exception.txt"

                    DumpToFile(xmlName, strXML)
                    ShowInNotepad(xmlName)

                    DumpToFile(errName, ex.ToString())
                    ShowInNotepad(errName)
                End Try
            Catch ex As Exception
                MsgBox(ex.ToString())
            End Try

            ' Mapping goes ahead only when a deserialized estimate object is present.
            If costXml Is Nothing Then
                MsgBox("Unable to process cost data.", MsgBoxStyle.Critical)
            Else
                If StartDDE() Then
                    Dim constType As String = costXml.ConstTypeID
                    ' Type "1" goes to MapTo1007 and "2" goes to MapToMH. An empty value and any
                    ' other value each get their own error message.
                    Select Case constType
                        Case String.Empty
                            MsgBox("Unable to determine contruction type.", MsgBoxStyle.Critical, Title)
                        Case "1"
                            MapTo1007()
                        Case "2"
                            MapToMH()
                        Case Else
                            MsgBox("Unexpected construction type (" & costXml.ConstTypeID & ") in xml.", MsgBoxStyle.Critical, Title)
                            ' When the bIDE flag is set, execution breaks into the debugger so the
                            ' unexpected type can be inspected.
                            If bIDE Then Stop
                    End Select

                    ' The cost approach runs only after a successful main mapping, and only for
                    ' the two known construction types.
                    If bDoCostApproach AndAlso ((costXml.ConstTypeID = "1") Or (costXml.ConstTypeID = "2")) Then
                        MapCostApproach(costXml)
                    End If
                End If

            End If
        Else
            MsgBox("No XML to parse.", MsgBoxStyle.Critical, Title)

        End If
    End Sub

End Module
