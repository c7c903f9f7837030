''' <summary>
''' Helpers of the editor screens: the item class of User_Bands' band list.
''' </summary>
Module TalvoTor_Functions

    ''' <summary>
    ''' One band in the band list, as its template shows it: the name, the icon of its type and
    ''' whether the band is live (1) or not (0, shown faded). CStr of an item gives its name, the
    ''' text the band load looks up.
    ''' </summary>
    Public Class BandListItem
        Implements IConvertible

        Public Property Band_Name As String
        Public Property Icon_Band As String
        Public Property IsLiveBand As Integer

        Public Overrides Function ToString() As String
            Return Band_Name
        End Function

        Public Function GetTypeCode() As TypeCode Implements IConvertible.GetTypeCode
            Return TypeCode.String
        End Function

        Public Overloads Function ToString(provider As IFormatProvider) As String Implements IConvertible.ToString
            Return Band_Name
        End Function

        Public Function ToType(conversionType As Type, provider As IFormatProvider) As Object Implements IConvertible.ToType
            Return Convert.ChangeType(Band_Name, conversionType, provider)
        End Function

        Public Function ToBoolean(provider As IFormatProvider) As Boolean Implements IConvertible.ToBoolean
            Throw New InvalidCastException()
        End Function

        Public Function ToChar(provider As IFormatProvider) As Char Implements IConvertible.ToChar
            Throw New InvalidCastException()
        End Function

        Public Function ToSByte(provider As IFormatProvider) As SByte Implements IConvertible.ToSByte
            Throw New InvalidCastException()
        End Function

        Public Function ToByte(provider As IFormatProvider) As Byte Implements IConvertible.ToByte
            Throw New InvalidCastException()
        End Function

        Public Function ToInt16(provider As IFormatProvider) As Short Implements IConvertible.ToInt16
            Throw New InvalidCastException()
        End Function

        Public Function ToUInt16(provider As IFormatProvider) As UShort Implements IConvertible.ToUInt16
            Throw New InvalidCastException()
        End Function

        Public Function ToInt32(provider As IFormatProvider) As Integer Implements IConvertible.ToInt32
            Throw New InvalidCastException()
        End Function

        Public Function ToUInt32(provider As IFormatProvider) As UInteger Implements IConvertible.ToUInt32
            Throw New InvalidCastException()
        End Function

        Public Function ToInt64(provider As IFormatProvider) As Long Implements IConvertible.ToInt64
            Throw New InvalidCastException()
        End Function

        Public Function ToUInt64(provider As IFormatProvider) As ULong Implements IConvertible.ToUInt64
            Throw New InvalidCastException()
        End Function

        Public Function ToSingle(provider As IFormatProvider) As Single Implements IConvertible.ToSingle
            Throw New InvalidCastException()
        End Function

        Public Function ToDouble(provider As IFormatProvider) As Double Implements IConvertible.ToDouble
            Throw New InvalidCastException()
        End Function

        Public Function ToDecimal(provider As IFormatProvider) As Decimal Implements IConvertible.ToDecimal
            Throw New InvalidCastException()
        End Function

        Public Function ToDateTime(provider As IFormatProvider) As Date Implements IConvertible.ToDateTime
            Throw New InvalidCastException()
        End Function
    End Class

End Module
