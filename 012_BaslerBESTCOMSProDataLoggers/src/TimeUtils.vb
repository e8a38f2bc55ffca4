' Reads and writes a DateTime for the archive format and for device read buffers. Serialize stores
' a version tag followed by the time's parts converted to UTC, and on reading uses the version to
' decide whether those parts are local time or UTC. The shared helpers sum a time's parts to make
' a checksum and build a local DateTime from an eight-byte device record.
Imports Basler.TracerX

''' <summary>
''' Represents a time and knows how to serialize and parse itself.
''' </summary>
Friend Class TimeUtils
    ''' <summary>
    ''' Written ahead of the time parts; version 1 data is read as local time, and any other version
    ''' as UTC.
    ''' </summary>
    Const CURRENT_VERSION_NUM As Short = 2
    Private ReadOnly log As TracerX.Logger = TracerX.Logger.GetLogger("Basler.BESTCOMSPro.DataLoggers.Time")

#Region "Properties and Fields"

    Public Property Time As DateTime

    Public Sub Serialize(ByVal ar As Basler.BESTCOMSPro.Utilities.ArchiveSerialization.Archive)
        BESTCOMSPro.Utilities.ReferenceExtensions.ThrowIfNull(ar, "ar")
        If ar.IsStoring Then
            Dim localTime As DateTime

            ar.Write(CURRENT_VERSION_NUM)

            ' Converted to UTC before being split into parts, so stored values do not depend on
            ' the machine's time zone.
            localTime = Me.Time.ToUniversalTime
            ar.Write(localTime.Year)
            ar.Write(localTime.Month)
            ar.Write(localTime.Day)
            ar.Write(localTime.Hour)
            ar.Write(localTime.Minute)
            ar.Write(localTime.Second)
            ar.Write(localTime.Millisecond)

        Else
            Dim version As Short
            Dim year, month, day, hour, minute, second, millisecond As Integer
            ' The reads must keep the same order and Integer widths as the writes above: the Short
            ' version first, then the seven date parts.
            ar.Read(version)
            ar.Read(year)
            ar.Read(month)
            ar.Read(day)
            ar.Read(hour)
            ar.Read(minute)
            ar.Read(second)
            ar.Read(millisecond)
            If version = 1 Then
                Me.Time = New DateTime(year, month, day, hour, minute, second, millisecond, DateTimeKind.Local)
            Else
                Me.Time = New DateTime(year, month, day, hour, minute, second, millisecond, DateTimeKind.Utc)
            End If
        End If
    End Sub

#End Region

#Region "Shared methods"

    ''' <summary>
    ''' Adds the components of the time object.
    ''' This can be used as a checksum
    ''' </summary>
    Friend Shared Function CalculateChecksum(ByVal time As DateTime) As Integer
        ' The parts are simply added, so the order of parts does not matter and different times
        ' can produce the same sum.
        Return time.Month + time.Day + time.Year + time.Hour + time.Minute + time.Second + time.Millisecond
    End Function

    Friend Shared Function ParseDateTime(ByVal buffer As Basler.BESTCOMSPro.Communications.DeviceReadData, ByVal offset As Integer) As Date
        Dim month As Byte
        Dim day As Byte
        Dim year As Byte
        Dim hour As Byte
        Dim minutes As Byte
        Dim seconds As Byte
        Dim milliseconds As Integer
        Dim dt As DateTime = Nothing

        ' Layout from offset: month, day, year within the century, hour, minutes and seconds as
        ' single bytes, then milliseconds as a 16-bit value at offset+6, eight bytes in all.
        month = buffer.ReadByte(offset)
        day = buffer.ReadByte(offset + 1)
        year = buffer.ReadByte(offset + 2)
        hour = buffer.ReadByte(offset + 3)
        minutes = buffer.ReadByte(offset + 4)
        seconds = buffer.ReadByte(offset + 5)
        milliseconds = buffer.ReadInt16(offset + 6)
        'Need to prepend millenium to year
        Try
            ' The year byte is offset by 2000, so 0 to 255 maps to 2000 to 2255. Out-of-range
            ' parts, such as month 0 or milliseconds over 999, make the constructor throw.
            dt = New DateTime(2000 + year, month, day, hour, minutes, seconds, milliseconds, DateTimeKind.Local)
        Catch ex As Exception
            ex.Data.Add("month", month)
            ex.Data.Add("day", day)
            ex.Data.Add("year", year + 2000)
            ex.Data.Add("hour", hour)
            ex.Data.Add("minutes", minutes)
            ex.Data.Add("seconds", seconds)
            ex.Data.Add("milliseconds", milliseconds)
            ' The raw parts are attached to the exception's Data before it is rethrown, and the
            ' bare Throw keeps the original stack trace.
            Throw
        End Try
        Return dt
    End Function
#End Region

End Class
