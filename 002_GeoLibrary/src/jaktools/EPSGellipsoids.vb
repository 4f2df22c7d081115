Namespace Global.jaktools
    ''' <summary>
    ''' The EPSG ellipsoids with metric semi-major axis: code, name, semi-major axis (m) and inverse
    ''' flattening.
    ''' </summary>
    Public Module EPSGellipsoids

        ''' <summary>
        ''' Fills <paramref name="EllipsList"/> with the EPSG ellipsoids, in code order.
        ''' </summary>
        ''' <returns>Number of ellipsoids in the list</returns>
        Public Function PopulateArray(ByRef EllipsList() As Ellipsoid) As Integer
            ' The ByRef parameter is given a new array, so the caller's variable ends up pointing
            ' at this table and any array it held before is dropped. Each call builds new
            ' Ellipsoid objects, so a caller that changes one entry does not affect later calls.
            ' Codes rise through the list but skip some numbers, so an entry's position is not its
            ' code minus 7001: WGS 84 (7030) sits at index 24, not 29. Each row passes the code,
            ' the name, the semi-major axis in metres and the inverse flattening. The GeoFunction
            ' routines divide 1 by the inverse flattening, so every row here keeps it above zero.
            EllipsList = {
                New Ellipsoid(7001, "Airy 1830", 6377563.396, 299.3249646),
                New Ellipsoid(7002, "Airy Modified 1849", 6377340.189, 299.3249646),
                New Ellipsoid(7003, "Australian National Spheroid", 6378160, 298.25),
                New Ellipsoid(7004, "Bessel 1841", 6377397.155, 299.1528128),
                New Ellipsoid(7005, "Bessel Modified", 6377492.018, 299.1528128),
                New Ellipsoid(7006, "Bessel Namibia", 6377483.865, 299.1528128),
                New Ellipsoid(7008, "Clarke 1866", 6378206.4, 294.9786982),
                New Ellipsoid(7010, "Clarke 1880 (Benoit)", 6378300.789, 293.4663155),
                New Ellipsoid(7011, "Clarke 1880 (IGN)", 6378249.2, 293.4660213),
                New Ellipsoid(7012, "Clarke 1880 (RGS)", 6378249.145, 293.465),
                New Ellipsoid(7013, "Clarke 1880 (Arc)", 6378249.145, 293.4663077),
                New Ellipsoid(7014, "Clarke 1880 (SGA 1922)", 6378249.2, 293.46598),
                New Ellipsoid(7015, "Everest 1830 (1937 Adjustment)", 6377276.345, 300.8017),
                New Ellipsoid(7016, "Everest 1830 (1967 Definition)", 6377298.556, 300.8017),
                New Ellipsoid(7018, "Everest 1830 Modified", 6377304.063, 300.8017),
                New Ellipsoid(7019, "GRS 1980", 6378137, 298.257222101),
                New Ellipsoid(7020, "Helmert 1906", 6378200, 298.3),
                New Ellipsoid(7021, "Indonesian National Spheroid", 6378160, 298.247),
                New Ellipsoid(7022, "International 1924", 6378388, 297),
                New Ellipsoid(7024, "Krassowsky 1940", 6378245, 298.3),
                New Ellipsoid(7025, "NWL 9D", 6378145, 298.25),
                New Ellipsoid(7027, "Plessis 1817", 6376523, 308.64),
                New Ellipsoid(7028, "Struve 1860", 6378298.3, 294.73),
                New Ellipsoid(7029, "War Office", 6378300, 296),
                New Ellipsoid(7030, "WGS 84", 6378137, 298.257223563),
                New Ellipsoid(7036, "GRS 1967", 6378160, 298.247167427),
                New Ellipsoid(7041, "Average Terrestrial System 1977", 6378135, 298.257),
                New Ellipsoid(7043, "WGS 72", 6378135, 298.26),
                New Ellipsoid(7044, "Everest 1830 (1962 Definition)", 6377301.243, 300.8017255),
                New Ellipsoid(7045, "Everest 1830 (1975 Definition)", 6377299.151, 300.8017255),
                New Ellipsoid(7049, "IAG 1975", 6378140, 298.257),
                New Ellipsoid(7050, "GRS 1967 Modified", 6378160, 298.25),
                New Ellipsoid(7051, "Danish 1876", 6377019.27, 300),
                New Ellipsoid(7053, "Hough 1960", 6378270, 297),
                New Ellipsoid(7054, "PZ-90", 6378136, 298.257839303),
                New Ellipsoid(7056, "Everest 1830 (RSO 1969)", 6377295.664, 300.8017)
            }
            ' The count comes from the array itself, so it stays right when rows are added or
            ' removed. With the 36 rows above it returns 36, and callers can index entries 0 to
            ' 35.
            Return EllipsList.Length
        End Function
    End Module
End Namespace
