Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Xml.Serialization

Public Class MODSIMOutputDSTests
    ''' <summary>
    ''' A fresh dataset on each call gives each serializer its own instance. It holds link 11, from
    ''' node 1 to node 2, and one output row with a flow of 12.5.
    ''' </summary>
    Private Function Filled() As MODSIMOutputDS
        Dim ds As New MODSIMOutputDS
        ds.LinksInfo.AddLinksInfoRow("InToRes", 11, 1, 2)
        ds.LinksOutput.AddLinksOutputRow(11, 0, 12.5F, 0, 0, 0, 0, 0, 0, 0, "", 0, 0)
        Return ds
    End Function

    ''' <summary>
    ''' Each of the three copies must come back typed, with its rows and all nine tables.
    ''' </summary>
    <Fact> Public Sub TypedTablesSurviveXmlAndBinaryRoundTrips()
        Dim xmlCopy As New MODSIMOutputDS
        Using writer As New StringWriter
            Filled().WriteXml(writer, XmlWriteMode.WriteSchema)
            xmlCopy.ReadXml(New StringReader(writer.ToString()))
        End Using
        Dim serializer As New XmlSerializer(GetType(MODSIMOutputDS))
        Dim serialized As New StringWriter
        serializer.Serialize(serialized, Filled())
        Dim xmlSerialized As MODSIMOutputDS = serializer.Deserialize(New StringReader(serialized.ToString()))
        Dim stream As New MemoryStream
        Dim formatter As New BinaryFormatter
        formatter.Serialize(stream, Filled())
        ' The stream is rewound so that deserializing starts at the first byte written.
        stream.Position = 0
        Dim binaryCopy As MODSIMOutputDS = formatter.Deserialize(stream)

        For Each copy In {xmlCopy, xmlSerialized, binaryCopy}
            Assert.Equal("InToRes", copy.LinksInfo(0).LName)
            Assert.Equal(12.5F, copy.LinksOutput(0).Flow)
            Assert.Equal(9, copy.Tables.Count)
        Next
    End Sub

    ''' <summary>
    ''' Clone keeps the constraints but no rows. A second row repeating link 12 and its nodes is
    ''' refused, and the first row stays.
    ''' </summary>
    <Fact> Public Sub CloneKeepsTheTypedSchemaWithoutRows()
        Dim clone As MODSIMOutputDS = Filled().Clone()
        Assert.Empty(clone.LinksInfo.Rows)
        clone.LinksInfo.AddLinksInfoRow("ResToDem", 12, 2, 3)
        Assert.Throws(Of ConstraintException)(Sub() clone.LinksInfo.AddLinksInfoRow("Again", 12, 2, 3))
        Assert.Equal("ResToDem", clone.LinksInfo(0).LName)
    End Sub
End Class
