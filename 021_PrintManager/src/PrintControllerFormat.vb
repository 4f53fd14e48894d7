''' <summary>
''' Lists the image formats that ImageFormat exposes as public static properties, and pairs each one
''' with its property name and the installed encoder whose FormatID matches its Guid. Instances are
''' created only inside Formats, which fills the three fields after calling the private constructor.
''' The read-only properties then just return those fields.
''' </summary>
Friend Class PrintControllerFormat
    Private _Name As String = String.Empty
    Private _Format As System.Drawing.Imaging.ImageFormat = Nothing
    Private _Codec As System.Drawing.Imaging.ImageCodecInfo = Nothing

    ReadOnly Property Name() As String
        Get
            Return _Name
        End Get
    End Property

    ReadOnly Property Format() As System.Drawing.Imaging.ImageFormat
        Get
            Return _Format
        End Get
    End Property

    ReadOnly Property Codec() As System.Drawing.Imaging.ImageCodecInfo
        Get
            Return _Codec
        End Get
    End Property

    Private Sub New()

    End Sub

    ''' <summary>
    ''' Every read runs the reflection and encoder lookups again and returns a new array.
    ''' </summary>
    Shared ReadOnly Property Formats() As PrintControllerFormat()
        Get
            Dim ImageFormats As System.Collections.ArrayList = New System.Collections.ArrayList()
            Dim ImageFormatType As System.Type = GetType(System.Drawing.Imaging.ImageFormat)

            Dim Properties As System.Reflection.PropertyInfo() = ImageFormatType.GetProperties(System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public)
            For Each ImageFormat As System.Reflection.PropertyInfo In Properties
                ' Skips any public static property whose type is not ImageFormat.
                If ImageFormat.PropertyType = ImageFormatType Then
                    Dim Format As PrintControllerFormat = New PrintControllerFormat()
                    Format._Name = ImageFormat.Name
                    Format._Format = CType(ImageFormat.GetValue(Nothing, Nothing), System.Drawing.Imaging.ImageFormat)
                    ' Codec stays Nothing for formats that have no matching installed encoder.
                    Format._Codec = GetImageCodecInfo(Format._Format)
                    ImageFormats.Add(Format)
                End If
            Next

            ' The upper bound is Count - 1, so when nothing matches this gives an empty array.
            Dim Aux As PrintControllerFormat() = New PrintControllerFormat(ImageFormats.Count - 1) {}
            ImageFormats.CopyTo(Aux)

            Return Aux
        End Get
    End Property

    Public Shared Function GetImageCodecInfo(imageFormat As System.Drawing.Imaging.ImageFormat) As System.Drawing.Imaging.ImageCodecInfo
        Dim InstalledImageCodecs As System.Drawing.Imaging.ImageCodecInfo() = System.Drawing.Imaging.ImageCodecInfo.GetImageEncoders()
        For Each ImageCodec As System.Drawing.Imaging.ImageCodecInfo In InstalledImageCodecs
            ' imageFormat must not be Nothing, because its Guid is read here.
            If ImageCodec.FormatID = imageFormat.Guid Then
                Return ImageCodec
            End If
        Next
        Return Nothing
    End Function

End Class
