Namespace Global.jaktools
    ''' <summary>
    ''' The XML (.crsx) form of the datum file: each "Key: value" line that FormatFunctions.SaveDatum
    ''' writes becomes an Item element holding the value, with the key as its attribute.
    ''' </summary>
    Public Module CrsFiles

        ''' <summary>
        ''' Save Datum parameters to an XML file
        ''' </summary>
        ''' <param name="FileName">name of file to save to</param>
        ''' <param name="Ellipsoid">Ellipsoid parameters</param>
        ''' <param name="Projection">Projection parameters</param>
        ''' <param name="ConversionParam">Conversion parameters</param>
        Public Function SaveDatumX(ByVal FileName As String, ByVal Ellipsoid As Ellipsoid _
                                 , ByVal Projection As ProjectionParam _
                                 , ByVal ConversionParam As ConversionParameters) As Boolean
            Dim tempFile As String = IO.Path.GetTempFileName()
            SaveDatum(tempFile, Ellipsoid, Projection, ConversionParam)
            Dim crs As New XElement("CRS")
            For Each line As String In IO.File.ReadAllLines(tempFile)
                Dim pd As Integer = line.IndexOf(":"c)
                crs.Add(New XElement("Item", New XAttribute("Key", line.Substring(0, pd)), line.Substring(pd + 1).Trim()))
            Next
            IO.File.Delete(tempFile)
            crs.Save(FileName)
            Return True
        End Function

        ''' <summary>
        ''' Load Datum from an XML file
        ''' </summary>
        ''' <param name="FileName">name of file to load from</param>
        ''' <param name="Ellipsoid">Ellipsoid parameters</param>
        ''' <param name="Projection">Projection parameters</param>
        ''' <param name="ConversionParam">Conversion parameters</param>
        ''' <returns>True if loads succesful; False otherwise, with the outputs left as passed</returns>
        Public Function LoadDatumX(ByVal FileName As String, ByRef Ellipsoid As Ellipsoid _
                                 , ByRef Projection As ProjectionParam _
                                 , ByRef ConversionParam As ConversionParameters) As Boolean
            Dim tempFile As String = IO.Path.GetTempFileName()
            Try
                IO.File.WriteAllLines(tempFile, XElement.Load(FileName).Elements("Item").Select(Function(x) x.@Key & ": " & x.Value))
                Return LoadDatum(tempFile, Ellipsoid, Projection, ConversionParam)
            Catch ex As Exception
                Return False
            Finally
                IO.File.Delete(tempFile)
            End Try
        End Function
    End Module
End Namespace
