Imports NUnit.Framework
Imports DBaseObject

<TestFixture()> Public Class TorviBexTests
    ''' <summary>
    ''' A record as PropertyRental declares its properties and units: UNITS holds unit ids.
    ''' </summary>
    Public Class CRecord
        Inherits CBasicObject
        <XMLExportAttribute("NAME", XMLExportAttribute.EXPORT_TYPE.XT_STRING)> Public m_name As String
        <XMLExportAttribute("DESCRIPTION", XMLExportAttribute.EXPORT_TYPE.XT_STRING)> Public m_description As String
        <XMLExportAttribute("UNITS", XMLExportAttribute.EXPORT_TYPE.XT_COLLECTION)> Public m_units As New Collection
    End Class

    Private Function NewRecord(ByVal coll As CBasicCollection, ByVal name As String) As CRecord
        NewRecord = New CRecord
        NewRecord.m_name = name
        coll.Add(NewRecord)
    End Function

    <Test()> Public Sub ObjectFillsItsTemplate()
        Dim unit As New CRecord
        unit.m_name = "<2> & up"
        unit.m_description = "Sunny" & vbCrLf & "quiet" & vbLf & "warm"
        Dim html As New TorviBex.CHTMLObjectTemplater("<h2>zzzNAMEzzz</h2><p>zzzDESCRIPTIONzzz</p>")
        html.SetObject(unit)
        Assert.AreEqual("<h2>&lt;2&gt; &amp; up</h2><p>Sunny<BR>quiet<BR>warm</p>", html.GetHTML())
    End Sub

    ''' <summary>
    ''' Properties rendered as a collection, each with the units its UNITS ids name, as the site's
    ''' location page does; a property without units is left out since its units are critical.
    ''' </summary>
    <Test()> Public Sub CollectionFillsItsTemplateWithNestedUnits()
        Dim units As New CBasicCollection, properties As New CBasicCollection
        Dim a As CRecord = NewRecord(units, "1A"), b As CRecord = NewRecord(units, "1B")
        NewRecord(units, "2A")
        Dim elm As CRecord = NewRecord(properties, "Elm")
        elm.m_units.Add(b.id)
        elm.m_units.Add(a.id)
        NewRecord(properties, "Oak")
        Dim unit_html As New TorviBex.CHTMLObjectTemplater("<li>zzzNAMEzzz</li>")
        Dim property_html As New TorviBex.CHTMLObjectTemplater("<h2>zzzNAMEzzz</h2>zzzUNITSzzz")
        property_html.Add(New TorviBex.CHTMLCollectionTemplater("UNITS", "<ul>zzzDATAzzz</ul>", units, unit_html, True))
        Dim html As New TorviBex.CHTMLCollectionTemplater("PROPERTIES", "<div>zzzDATAzzz</div>", properties, property_html, True)
        Assert.AreEqual("<div><h2>Elm</h2><ul><li>1B</li><li>1A</li></ul></div>", html.GetHTML())
    End Sub
End Class
