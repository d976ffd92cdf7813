''' <summary>
''' TorviBex: one flat rendered through CHTMLObjectTemplater, then a collection of flats through
''' CHTMLCollectionTemplater with the same object template.
''' </summary>
Module TorviBexExample
    Sub Run()
        Dim flat_template As New TorviBex.CHTMLObjectTemplater("<li>zzzNAMEzzz (rooms: zzzROOMSzzz)</li>")
        Dim flat As New Flat("Sea Breeze & Sons", 2)
        flat_template.SetObject(flat)
        Console.WriteLine("One object:  " & flat_template.GetHTML())

        Dim flats As New FlatCollection
        flats.Add(New Flat("Old Mill", 3))
        flats.Add(New Flat("Harbour View", 1))
        Dim list As New TorviBex.CHTMLCollectionTemplater("FLATS", "<ul>zzzDATAzzz</ul>", flats, flat_template, False)
        Console.WriteLine("Collection:  " & list.GetHTML())
    End Sub
End Module
