Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.Utilities.ArchiveSerialization
Imports Basler.TracerX
Imports System.Drawing

''' <summary>
''' Serializes/contains a representation of the device configuration symbol data in the
''' file format
''' </summary>
Friend Class ConfigFile
   Implements IArchiveSerialization
   Implements IDisposable

#Region "Member Data"
   ''' <summary>
   ''' The legacy format is written as 12 and the current one as 16. On read, every section after
   ''' the header is gated by these numbers.
   ''' </summary>
   Private Const CCTOOL_DOC_VERSION_NUM As Int16 = 12
   Private Const CURRENT_DOC_VERSION_NUM As Int16 = 16
   Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.Device.ConfigFile")
   Private _version As Int16
   Private _fileVersion As String
   Private ReadOnly _device As IDevice
   Private ReadOnly _deviceInfo As IDeviceInfo
#End Region

#Region "Constructor(s)"
   ''' <summary>
   ''' Creates a new config file object that will be populated with the current device contents
   ''' </summary>
   Public Sub New(device As IDevice, Optional saveLegacyFormat As Boolean = False)
      _device = device  'serialize needs a device
      _deviceInfo = CType(device, BaslerDevice).DeviceInfo
      'Now set the file format based on the config setting
      _deviceInfo.IsLegacyFormat = saveLegacyFormat
   End Sub

   ''' <summary>
   ''' The read from file constructor
   ''' </summary>
   Private Sub New()
   End Sub
#End Region

#Region "Properties"
   ReadOnly Property Version() As Int16
      Get
         Return _version
      End Get
   End Property

   ReadOnly Property FileVersion() As String
      Get
         Return _fileVersion
      End Get
   End Property

   Private ReadOnly Property BlockList() As BlockList
      Get
         Return _deviceInfo.BlockList
      End Get
   End Property

   Private ReadOnly Property ProductInfo() As ProductInfo
      Get
         Return _deviceInfo.ProductInfo
      End Get
   End Property
#End Region

#Region "Archive Serialization"
   ''' <summary>
   ''' Serializes the device configuration data using the standard CCF file format
   ''' </summary>
   ''' <param name="ar">Archive stream.  Improves efficiency by only writing sections of the file 
   ''' that can fit in memory</param>
   ''' <remarks>The ArchiveSerialization class is a wrapper class around a Stream class.  This wrapper class
   ''' allows us to leverage the inherent benefits of the content-disposal-model of the Stream class without
   ''' losing the efficiency of reading/writing the file in blocks as we traverse through the data structure.</remarks>
   Public Sub Serialize(ar As Archive) Implements IArchiveSerialization.Serialize
      Using log.VerboseCall()
         ar.Reset()
         'We will need to re-evaluate this for REL file standardization.  
         'Right now I'm writing the strategy blocks to both the interface and primary strategies.  PRB.

         'Based on the config setting, either write the old file or the BESTCOMSPro file
         If ar.IsStoring Then
            'now serialize the version
            If _deviceInfo.IsLegacyFormat Then
               ' _version is set before writing so the Version checks below pick the sections
               ' for the format being written. For legacy (12) the release time is written as a
               ' UInt32, and no device type or comment blocks are written.
               _version = CCTOOL_DOC_VERSION_NUM
               ar.Write(CCTOOL_DOC_VERSION_NUM)
               ar.Write("1.25.00.00") 'Deprecated product version - no longer used
            Else
               _version = CURRENT_DOC_VERSION_NUM
               ar.Write(CURRENT_DOC_VERSION_NUM)
               ar.Write("(BESTCOMSPro) 1.01.03")
            End If

            '____________________________________Table Of Tables_______________________________________________
            ar.Write(_deviceInfo.TableOfTables.TableAddress)
            ar.Write(_deviceInfo.TableOfTables.TableSize)
            ' The count comes before the entries. The reader expects name, start and end
            ' address in this order.
            ar.Write(_deviceInfo.TableOfTables.Count)
            For Each entry In _deviceInfo.TableOfTables
               ar.Write(entry.Name)
               ar.Write(entry.StartAddress)
               ar.Write(entry.EndAddress)
            Next
            '____________________________________Block Index Table_______________________________________________
            ar.Write(_deviceInfo.BlockIndexTable.Count)
            For Each entry In _deviceInfo.BlockIndexTable
               ar.Write(entry.BlockNumber)
               ar.Write(entry.Address)
            Next

            'Serialize the product model
            ProductInfo.ArchiveVersion = Version
            ProductInfo.Serialize(ar)

            '___________________________________________Block List__________________________________________
            BlockList.Serialize(ar)

            ''____________________________________Mode_____________________________________________________
            ar.Write(CType(_deviceInfo.ValidationMode, Int16))
            ''______________________Live Mode Timeslice___________________________________________________
            ar.Write(_deviceInfo.TimePerSlice)
            'is ResetStrategyTable = False
            ar.Write(CByte(0))
            'ValidationResponse stuff
            ar.Write(0)
            'This will be populated when we come up with a way to flesh out validation response stuff

            '_____________________________________Diagram Information________________________________________
            ar.Write(CType(_deviceInfo.DiagramInfo(ConfigType.SCL).PaletteSize.Width, Int16))
            ar.Write(CType(_deviceInfo.DiagramInfo(ConfigType.SCL).PaletteSize.Height, Int16))
            ar.Write(Convert.ToInt32(_deviceInfo.DiagramInfo(ConfigType.SCL).ShowPageBreaks))
            ar.Write(Convert.ToInt32(_deviceInfo.DiagramInfo(ConfigType.SCL).IsCustomSize))
            ' Height is written before width. The reader reads h then w and swaps them back
            ' when it builds the SizeF.
            ar.Write(CSng(_deviceInfo.DiagramInfo(ConfigType.SCL).PaperSize.Height))
            ar.Write(CSng(_deviceInfo.DiagramInfo(ConfigType.SCL).PaperSize.Width))

            ''Write out the number of diagram pages. Always 1 pg for relay 
            ar.Write(CType(1, Int16))
            ''Used in initial versions of CCTools. We have to write it 
            ''out as zero for compatibility. We can reuse the values 
            ''but will need to add version control
            ar.Write(CType(0, UInt32))
            ar.Write(0.0)
            ''____________________________________User Definitions_________________________________________
            _deviceInfo.UserDefinitions.Serialize(ar)

            ''____________________________________Last Configure Time______________________________________
            If Version >= 14 Then
               ' Version 14 and later store a 64-bit time, versions 10 to 13 a 32-bit one, and
               ' older files none.
               ar.Write(DateTimeUtils.ToUnixtime(_deviceInfo.ReleaseFileTime))
            ElseIf Version >= 10 Then
               ar.Write(CUInt(DateTimeUtils.ToUnixtime(_deviceInfo.ReleaseFileTime)))
            End If

            ''____________________________________Symbol List______________________________________________
            _deviceInfo.HardwareSymbols.Serialize(ar)

            ' Version 15 adds the device type and comment blocks after the symbol list. The
            ' reader takes them in the same order.
            If Version >= 15 Then
               ar.Write(_deviceInfo.DeviceType)
               CType(_device.CommentBlockList(ConfigType.SCL), CommentBlockCollection).Serialize(ar)
            End If
            ' Version 16 adds the controller ID and exciter name after the comment blocks. The
            ' reader puts them in the password table, where ProductInfo reads them.
            If Version >= 16 Then
               ar.Write(ProductInfo.ControllerID)
               ar.Write(ProductInfo.ExciterName)
            End If
         Else
            ''____________________________________Version_____________________________________________________
            ar.Read(_version)

            ' Only version 12 and later carry the file version string. For older files
            ' FileVersion stays Nothing.
            If Version >= 12 Then
               ar.Read(_fileVersion)

               ' A file newer than this code's format is refused, and the message quotes the
               ' version string read from it.
               If Version > CURRENT_DOC_VERSION_NUM Then
                  If Version <> 13 Then
                     'Throw VersionException with message that file was created by a newer version of BESTCOMSPro
                     'Version 13 is privacy mode.  Data is not editable from this file format.
                     Throw New VersionException(String.Format(MLString.ml_string(58, "This file was created by a newer version of BESTCOMSPro.  You must have version {0} or higher in order to open this file."), _fileVersion))
                  End If
               End If
            End If
            log.Verbose(Version)
            log.Verbose(FileVersion)
            ' This is cleared even for files before version 7, which then leave the table
            ' empty.
            _deviceInfo.TableOfTables.Clear()
            ' Files before version 7 hold neither table. The block index table is then left as
            ' it was, not cleared.
            If Version >= 7 Then
               ar.Read(_deviceInfo.TableOfTables.TableAddress)
               ar.Read(_deviceInfo.TableOfTables.TableSize)
               Dim tableCount As Integer
               ar.Read(tableCount)
               For index As Integer = 1 To tableCount
                  Dim name As String = String.Empty
                  Dim startAddress As UInt32
                  Dim endAddress As UInt32
                  ar.Read(name)
                  ar.Read(startAddress)
                  ar.Read(endAddress)

                  _deviceInfo.TableOfTables.Add(name, startAddress, endAddress)
               Next

               '____________________________________Block Index Table_______________________________________________
               _deviceInfo.BlockIndexTable.Clear()
               Dim BlockIndexListItemCount As Integer
               ar.Read(BlockIndexListItemCount)
               For index As Integer = 1 To BlockIndexListItemCount
                  Dim blockNumberIndex As Int16
                  Dim blockAddress As UInt32
                  ar.Read(blockNumberIndex)
                  ar.Read(blockAddress)

                  _deviceInfo.BlockIndexTable.Add(blockNumberIndex, blockAddress)
               Next
            End If

            'ProductType as an index.  There is probably a bug in how this works.
            'This will be resolved when we have full support from multiple devices
            'within BESTCOMSPro.  We will come back to this then.
            ''____________________________________Product Model_______________________________________________
            'Serialize the product model
            ProductInfo.ArchiveVersion = Version
            ProductInfo.Serialize(ar)

            ''____________________________________Block List (comm,prot)______________________________________
            ''I didn't see a way to distinguish port protocol from common and all the other settings
            ''that need to be saved for protocol share the same ids as the common stuff.  I don't have time
            ''and don't think I want to try and fix this right now.  I suspect there will be other opportunities
            ''to keep simplifying this code
            BlockList.Clear()
            BlockList.Serialize(ar)
            BlockList.UpdateStrategyTableIndexes(ConfigType.SCL)

            ''____________________________________Modem________________________________________________________
            Dim modemType As Int16
            ar.Read(modemType)
            ' The stored Int16 is cast straight to ValidateMode, so an unknown number is not
            ' checked.
            _deviceInfo.ValidationMode = CType(modemType, ValidateMode)

            ''______________________Live Mode Timeslice___________________________________________________
            ar.Read(_deviceInfo.TimePerSlice)

            'Get the STR file path or hmi stuff
            'this has something to do with HMI
            Dim strPath As String = String.Empty
            ar.Read(strPath)
            'The below read used for version less than 4
            Dim unusedInt As Integer
            ar.Read(unusedInt)

            Dim paletteWidth As Int16
            Dim paletteHeight As Int16
            ar.Read(paletteWidth)
            ar.Read(paletteHeight)

            ' Files before version 5 stop the diagram data here, and the settings below keep
            ' their previous values.
            _deviceInfo.DiagramInfo(ConfigType.SCL).PaletteSize = New Size(paletteWidth, paletteHeight)

            'new version 5 information
            'default show page breaks to false,custom size to 1 (custom because pre version 5 always used sel-351-0 size 0<bug2347>)
            If Version >= 5 Then
               'version 5
               Dim flag As Integer
               ar.Read(flag)
               _deviceInfo.DiagramInfo(ConfigType.SCL).ShowPageBreaks = (CBool(flag))
               ar.Read(flag)
               _deviceInfo.DiagramInfo(ConfigType.SCL).IsCustomSize = (CBool(flag))
               Dim h As Single
               Dim w As Single
               ar.Read(h)
               ar.Read(w)
               _deviceInfo.DiagramInfo(ConfigType.SCL).PaperSize = New SizeF(w, h)
            End If
            If Version >= 3 Then
               Dim unusedShort As Int16
               ar.Read(unusedShort)       'This is where total number of diagram pages is stored. Since # diag pages always == 1 for relay we won't save it.
               ar.Read(unusedInt)      'These values were used in initial versions of Cctools and were stored as zero for compatibility reasons. 
            End If

            'configpaperformat version num 2, orientation for this version and versions less
            'than 2 are read but not saved. just read to get past it
            'earlier versions always used sel-351-0 print sizes by default.
            If Version >= 8 Then
               ar.Read(unusedInt)
               ar.Read(unusedInt)
            End If

            'user defs were added to file version 9. (printer settings also)
            'if before earlier versions just use default values
            If Version >= 9 Then
               ' Cleared because UserDefinitions.Serialize only adds names that are not already
               ' present.
               _deviceInfo.UserDefinitions.Clear()
               _deviceInfo.UserDefinitions.Serialize(ar)
            End If

            ''____________________________________Last Configure Time______________________________________
            If Version >= 14 Then
               Dim fileTime As Int64
               ar.Read(fileTime)
               _deviceInfo.ReleaseFileTime = DateTimeUtils.ToCSharpTime(fileTime)
            ElseIf Version >= 10 Then
               Dim fileTime As Integer
               ar.Read(fileTime)
               _deviceInfo.ReleaseFileTime = DateTimeUtils.ToCSharpTime(fileTime)
            Else
               ' Date.MinValue marks that the file holds no release time.
               _deviceInfo.ReleaseFileTime = Date.MinValue
            End If

            ''____________________________________Symbol List______________________________________________
            If Version >= 11 Then
               _deviceInfo.HardwareSymbols.Clear()
               _deviceInfo.HardwareSymbols.Serialize(ar)
            End If
            'As of Version 13 (which was for IEC 61850 GOOSE Simulation only (GOMSFE)),
            'the CCF files are password encrypted and cannot be edited.
            'Versions greater than 13 were for private builds only., so this should not happen
            If Version = 13 Then
               ' Version 13 files carry two extra Integers after the symbol list, and these are
               ' discarded.
               ar.Read(unusedInt)
               ar.Read(unusedInt)
            End If

            If Version >= 15 Then
               ar.Read(_deviceInfo.DeviceType)
               CType(_device.CommentBlockList(ConfigType.SCL), CommentBlockCollection).Serialize(ar)
            End If
            If Version >= 16 Then
               ar.Read(CType(ProductInfo.Security, PasswordTable)._controllerID)
               ar.Read(CType(ProductInfo.Security, PasswordTable)._exciterName)
            End If
         End If
      End Using
   End Sub
#End Region

#Region " IDisposable Support "
   Private disposedValue As Boolean ' To detect redundant calls

   ' IDisposable
   Protected Overridable Sub Dispose(ByVal disposing As Boolean)
      If Not Me.disposedValue Then
      End If
      Me.disposedValue = True
   End Sub

   ' This code added by Visual Basic to correctly implement the disposable pattern.
   Public Sub Dispose() Implements IDisposable.Dispose
      ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
      Dispose(True)
      GC.SuppressFinalize(Me)
   End Sub
#End Region
End Class
