' Stand-in for Branevik.Lib's Gui and Util parts (the maker's library, not to be had): a plain
' Button for HoverButton, and the vendor settings read from VendorConfig.xml with XmlSerializer.
Imports System.Windows.Forms

Namespace Branevik.Lib.Gui

    Public Class HoverButton
        Inherits Button
    End Class

    Public Class VendorConfig
        Inherits Util.GenericXmlSerializer(Of VendorConfig)

        Public Property CompanyTechPhone As String
        Public Property CompanySalesPhone As String
    End Class

End Namespace

Namespace Branevik.Lib.Util

    Public Class GenericXmlSerializer(Of T)

        Public Shared Function DeserializeFromXml(ByVal fileName As String) As T
            Using reader As New IO.StreamReader(fileName)
                Return CType(New Xml.Serialization.XmlSerializer(GetType(T)).Deserialize(reader), T)
            End Using
        End Function

    End Class

End Namespace
