' Holds one estimate result block for XmlSerializer: a ResultType attribute plus any number of
' ResultLine children, each carrying its values as attributes. Every value stays as raw text, so
' callers convert numbers such as Cost or Total themselves.
Imports System.Xml.Serialization

''' <summary>
''' AnonymousType maps this class to an unnamed complex type nested inside its parent element's
''' schema definition rather than a named top-level type.
''' </summary>
<System.Serializable(), _
 System.CodeDom.Compiler.GeneratedCode("xsd", "2.0.50727.42"), _
 System.Diagnostics.DebuggerStepThrough(), _
 System.ComponentModel.DesignerCategory("code"), _
 XmlType(AnonymousType:=True)> _
Public Class RE7EstimateEstimateResult

    Private resultLineField() As RE7EstimateEstimateResultResultLine

    Private resultTypeField As String

    ''' <summary>
    ''' With XmlElement and no XmlArray, each array item is written as its own ResultLine element
    ''' directly under the result, with no wrapper element; a Nothing array writes no ResultLine
    ''' elements.
    ''' </summary>
    <XmlElement("ResultLine", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property ResultLine() As RE7EstimateEstimateResultResultLine()
        Get
            Return Me.resultLineField
        End Get
        Set(ByVal value As RE7EstimateEstimateResultResultLine())
            Me.resultLineField = value
        End Set
    End Property

    ''' <summary>
    ''' Serialized as a ResultType attribute on the result element; a Nothing value writes no
    ''' attribute.
    ''' </summary>
    <XmlAttribute()> _
    Public Property ResultType() As String
        Get
            Return Me.resultTypeField
        End Get
        Set(ByVal value As String)
            Me.resultTypeField = value
        End Set
    End Property
End Class

''' <summary>
''' One line of an estimate result; each property maps to an attribute of the same name because no
''' attribute name is given.
''' </summary>
<System.Serializable(), _
 System.CodeDom.Compiler.GeneratedCode("xsd", "2.0.50727.42"), _
 System.Diagnostics.DebuggerStepThrough(), _
 System.ComponentModel.DesignerCategory("code"), _
 XmlType(AnonymousType:=True)> _
Public Class RE7EstimateEstimateResultResultLine

    ''' <summary>
    ''' The fields keep exactly the text read from the XML; nothing here parses or validates them.
    ''' </summary>
    Private descriptionField As String

    Private detailLevelField As String

    Private costField As String

    Private unitField As String

    Private totalField As String

    Private customIDField As String

    Private depreciationField As String

    Private factorField As String

    Private totalNewField As String

    Private totalDepreciatedField As String

    <XmlAttribute()> _
    Public Property Description() As String
        Get
            Return Me.descriptionField
        End Get
        Set(ByVal value As String)
            Me.descriptionField = value
        End Set
    End Property

    <XmlAttribute()> _
    Public Property DetailLevel() As String
        Get
            Return Me.detailLevelField
        End Get
        Set(ByVal value As String)
            Me.detailLevelField = value
        End Set
    End Property

    ''' <summary>
    ''' Cost, Unit and the totals are strings, so a value such as 1,234.50 is kept verbatim and any
    ''' arithmetic needs an explicit conversion.
    ''' </summary>
    <XmlAttribute()> _
    Public Property Cost() As String
        Get
            Return Me.costField
        End Get
        Set(ByVal value As String)
            Me.costField = value
        End Set
    End Property

    <XmlAttribute()> _
    Public Property Unit() As String
        Get
            Return Me.unitField
        End Get
        Set(ByVal value As String)
            Me.unitField = value
        End Set
    End Property

    <XmlAttribute()> _
    Public Property Total() As String
        Get
            Return Me.totalField
        End Get
        Set(ByVal value As String)
            Me.totalField = value
        End Set
    End Property

    <XmlAttribute()> _
    Public Property CustomID() As String
        Get
            Return Me.customIDField
        End Get
        Set(ByVal value As String)
            Me.customIDField = value
        End Set
    End Property

    <XmlAttribute()> _
    Public Property Depreciation() As String
        Get
            Return Me.depreciationField
        End Get
        Set(ByVal value As String)
            Me.depreciationField = value
        End Set
    End Property

    <XmlAttribute()> _
    Public Property Factor() As String
        Get
            Return Me.factorField
        End Get
        Set(ByVal value As String)
            Me.factorField = value
        End Set
    End Property

    <XmlAttribute()> _
    Public Property TotalNew() As String
        Get
            Return Me.totalNewField
        End Get
        Set(ByVal value As String)
            Me.totalNewField = value
        End Set
    End Property

    ''' <summary>
    ''' Like every property here, an empty string still serializes as an empty attribute while
    ''' Nothing omits the attribute.
    ''' </summary>
    <XmlAttribute()> _
    Public Property TotalDepreciated() As String
        Get
            Return Me.totalDepreciatedField
        End Get
        Set(ByVal value As String)
            Me.totalDepreciatedField = value
        End Set
    End Property
End Class
