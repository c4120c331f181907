''' <summary>
''' Defines the argument blocks that the Felica Declare functions below pass ByRef to
''' felica_for_vb.dll. Most operations take one structure prefixed Input and one prefixed Output,
''' and the four polling functions also take a StructurePolling first and a StructureCardInformation
''' third. Each structure keeps VB's default sequential layout, so field order and types fix the
''' byte offsets the native side reads, and reordering or retyping a field changes them. List, data
''' and ID fields are Int32 values rather than arrays, so each carries one 32-bit number, not the
''' data itself.
''' </summary>
Public Structure StructureReaderWriterMode

    ''' <summary>
    ''' As a field of a marshaled structure this String becomes a pointer to a native ANSI string
    ''' under the default structure CharSet, so it takes pointer size ahead of the Int32 fields.
    ''' </summary>
    Public strPortName As String
    Public lngBardRate As Int32
    Public bytEncryptionMode As Byte
    Public lngKar As Int32
    Public lngKbr As Int32

End Structure

''' <summary>
''' Repeats the first two fields of StructureReaderWriterMode in the same order but drops the
''' encryption mode and the two key values; OpenReaderWriterWithoutEncryption takes it instead.
''' </summary>
Public Structure StructureReaderWriterModeWithoutEncryption

    Public strPortName As String
    Public lngBardRate As Int32

End Structure

''' <summary>
''' Passed first to each of the four polling functions; lngSystemCode sits at offset 0 and
''' bytTimeSlot at 4, and trailing padding makes the block 8 bytes.
''' </summary>
Public Structure StructurePolling

    Public lngSystemCode As Int32
    Public bytTimeSlot As Byte

End Structure

''' <summary>
''' Every polling function takes this ByRef as its third argument, so the IDm and PMm travel as
''' single Int32 values.
''' </summary>
Public Structure StructureCardInformation

    Public lngCardIdm As Int32
    Public lngCardPmm As Int32

End Structure

''' <summary>
''' Layout under default alignment: lngCardIdm at offset 0, bytNumberOfServices at 4, three padding
''' bytes, lngServiceCodeList at 8, 12 bytes in all; the Byte count limits a call to 255 services.
''' </summary>
Public Structure InputStructureRequestService

    Public lngCardIdm As Int32
    Public bytNumberOfServices As Byte
    Public lngServiceCodeList As Int32

End Structure

Public Structure OutputStructureRequestService

    Public lngResultNumberOfServices As Int32
    Public lngServiceKeyVersionList As Int32

End Structure

''' <summary>
''' The trailing Short lands at offset 8 and the block is padded to 12 bytes so its size stays a
''' multiple of the Int32 alignment.
''' </summary>
Public Structure InputStructureSearchServiceCode

    Public lngBufferSizeOfAreaCodes As Int32
    Public lngBufferSizeOfServiceCodes As Int32
    Public intOffsetOfAreaServiceIndex As Short

End Structure

Public Structure OutputStructureSearchServiceCode

    Public lngNumberOfServiceCodes As Int32
    Public lngServiceCodeList As Int32
    Public lngNumberOfAreaCodes As Int32
    Public lngAreaCodeList As Int32
    Public lngEndServiceCodeList As Int32

End Structure

Public Structure InputStructureRequestSystemCode

    Public lngCardIdm As Int32

End Structure

Public Structure OutputStructureRequestSystemCode

    Public bytNumberOfSystemCodes As Byte
    Public lngSystemCodeList As Int32

End Structure

Public Structure InputStructureReadBlock

    Public bytNumberOfBlocks As Byte
    Public lngBlockList As Int32

End Structure

Public Structure OutputStructureReadBlock

    Public lngStatusFlag1 As Int32
    Public lngStatusFlag2 As Int32
    Public lngResultNumberOfBlocks As Int32
    Public lngBlockData As Int32

End Structure

Public Structure InputStructureWriteBlock

    Public bytNumberOfBlocks As Byte
    Public lngBlockList As Int32
    Public lngBlockData As Int32

End Structure

Public Structure OutputStructureWriteBlock

    Public lngStatusFlag1 As Int32
    Public lngStatusFlag2 As Int32

End Structure

''' <summary>
''' Offsets are 0, 4, 8, 12 and 16 because each Byte count is followed by padding before the next
''' Int32, giving 20 bytes; both counts are single bytes, so neither can exceed 255.
''' </summary>
Public Structure InputStructureReadBlockWithoutEncryption

    Public lngCardIdm As Int32
    Public bytNumberOfServices As Byte
    Public lngServiceCodeList As Int32
    Public bytNumberOfBlocks As Byte
    Public lngBlockList As Int32

End Structure

Public Structure OutputStructureReadBlockWithoutEncryption

    Public lngStatusFlag1 As Int32
    Public lngStatusFlag2 As Int32
    Public lngResultNumberOfBlocks As Int32
    Public lngBlockData As Int32

End Structure

Public Structure InputStructureWriteBlockWithoutEncryption

    Public lngCardIdm As Int32
    Public bytNumberOfServices As Byte
    Public lngServiceCodeList As Int32
    Public bytNumberOfBlocks As Byte
    Public lngBlockList As Int32
    Public lngBlockData As Int32

End Structure

Public Structure OutputStructureWriteBlockWithoutEncryption

    Public lngStatusFlag1 As Int32
    Public lngStatusFlag2 As Int32

End Structure

Public Structure StructureKeyList

    Public lngSystemKey As Int32
    Public lngArea0000Key As Int32
    Public bytNumberOfAreaKeys As Byte
    Public lngAreaKeyList As Int32
    Public bytNumberOfServiceKeys As Byte
    Public lngServiceKeyList As Int32

End Structure

Public Structure StructureAppendKeyList

    Public bytAppendFlag As Byte
    Public lngGroupServiceKey As Int32
    Public lngUserServiceKey As Int32
    Public bytNumberOfAreaKeys As Byte
    Public lngAreaKeyList As Int32
    Public bytNumberOfServiceKeys As Byte
    Public lngServiceKeyList As Int32

End Structure

''' <summary>
''' Field types and order match StructureAppendKeyList exactly, so both have the same layout; only
''' the names of the two list fields differ.
''' </summary>
Public Structure StructureAppendKeyList2

    Public bytAppendFlag As Byte
    Public lngGroupServiceKey As Int32
    Public lngUserServiceKey As Int32
    Public bytNumberOfAreaKeys As Byte
    Public lngAreaKeyList2 As Int32
    Public bytNumberOfServiceKeys As Byte
    Public lngServiceKeyList2 As Int32

End Structure

Public Structure StructureKeyInformation

    Public lngOldKey As Int32
    Public lngNewKey As Int32
    Public lngNewKeyVersion As Int32
    Public lngParentKey As Int32

End Structure

''' <summary>
''' bytPackageKind at offset 0 is padded to 4, so the six Int32 fields start there and the block is
''' 28 bytes.
''' </summary>
Public Structure StructureKeyInformationForType2

    Public bytPackageKind As Byte
    Public lngOldKey As Int32
    Public lngNewKey As Int32
    Public lngNewKeyVersion As Int32
    Public lngParentKey As Int32
    Public lngIntervalKeyExchangeInformation1 As Int32
    Public lngIntervalKeyExchangeInformation2 As Int32

End Structure

Public Structure StructureKeyExchangeInformation

    Public lngKeyExchangeInformation1 As Int32
    Public lngKeyExchangeInformation2 As Int32

End Structure

Public Structure StructureKeyExchangeInformationForType2

    Public lngResultCode As Int32
    Public lngKeyExchangeInformation1 As Int32
    Public lngKeyExchangeInformation2 As Int32

End Structure

Public Structure StructureAccessKey

    Public lngGroupServiceKey As Int32
    Public lngUserServiceKey As Int32

End Structure

Public Structure StructureResultAccessKey

    Public lngResultGroupServiceKey As Int32
    Public lngResultUserServiceKey As Int32

End Structure

Public Structure InputStructureMutualAuthentication

    Public lngCardIdm As Int32
    Public bytNumberOfAreas As Byte
    Public lngAreaCodeList As Int32
    Public bytNumberOfServices As Byte
    Public lngServiceCodeList As Int32
    Public lngGroupServiceKey As Int32
    Public lngUserServiceKey As Int32

End Structure

Public Structure OutputStructureMutualAuthentication

    Public lngResultCode As Int32
    Public lngIdi As Int32
    Public lngPmi As Int32
    Public lngIdt As Int32

End Structure

''' <summary>
''' Offsets: intTimeOut 0, intRetryCount 2, lngCardCommandPacketData 4, bytCardCommandPacketLength
''' 8, padded to 12 bytes; a Byte length caps the command packet at 255 bytes.
''' </summary>
Public Structure InputStructureDumb

    Public intTimeOut As Short
    Public intRetryCount As Short
    Public lngCardCommandPacketData As Int32
    Public bytCardCommandPacketLength As Byte

End Structure

''' <summary>
''' Unlike the input side, the response length is an Int32, so it is not limited to the 255 that a
''' Byte length allows.
''' </summary>
Public Structure OutputStructureDumb

    Public lngCardResponsePacketData As Int32
    Public lngCardResponsePacketLength As Int32

End Structure

''' <summary>
''' Declare bindings into felica_for_vb.dll; every function returns a Byte code. The pinned buffers'
''' handles are in FelicaHandles.vb.
''' </summary>
Partial Public Class Felica

#Region "FeliCaライブラリ・リーダー/ライターコントロールライブラリ共通関数"

    Public Declare Function InitializeLibrary Lib "felica_for_vb.dll" Alias "initialize_library" () As Byte

    Public Declare Function DisposeLibrary Lib "felica_for_vb.dll" Alias "dispose_library" () As Byte

    ''' <summary>
    ''' The native side receives only the address of one Byte and no size, so how many bytes it
    ''' writes from there is decided by the library.
    ''' </summary>
    Public Declare Function GetVersionInformation Lib "felica_for_vb.dll" Alias "get_version_information" (ByRef bytVersionInformation As Byte) As Byte

    Public Declare Function GetCopyrightInformation Lib "felica_for_vb.dll" Alias "get_copyright_information" (ByRef bytCopyrightInformation As Byte) As Byte

    ''' <summary>
    ''' The file name goes in as a Byte by reference, not a String, so the caller supplies the
    ''' encoded bytes starting at this address and no length is passed.
    ''' </summary>
    Public Declare Function SetReaderWriterControlLibrary Lib "felica_for_vb.dll" Alias "set_reader_writer_control_library" (ByRef strLibraryFileName As Byte) As Byte

    Public Declare Function OpenReaderWriter Lib "felica_for_vb.dll" Alias "open_reader_writer" (ByRef udtReaderWriterMode As StructureReaderWriterMode) As Byte

    Public Declare Function CloseReaderWriter Lib "felica_for_vb.dll" Alias "close_reader_writer" () As Byte

    Public Declare Function OpenReaderWriterWithoutEncryption Lib "felica_for_vb.dll" Alias "open_reader_writer_without_encryption" (ByRef udtReaderWriterModeWithoutEncryption As StructureReaderWriterModeWithoutEncryption) As Byte

    Public Declare Function OpenReaderWriterAuto Lib "felica_for_vb.dll" Alias "open_reader_writer_auto" () As Byte

    ''' <summary>
    ''' A ByRef Boolean is marshaled by default as a 4-byte Win32 BOOL, so any nonzero value the
    ''' library stores reads back as True; ReaderWriterIsOpen below marshals its flag the same way.
    ''' </summary>
    Public Declare Function ReaderWriterIsAlive Lib "felica_for_vb.dll" Alias "reader_writer_is_alive" (ByRef bAliveFlag As Boolean) As Byte

    Public Declare Function ReaderWriterIsOpen Lib "felica_for_vb.dll" Alias "reader_writer_is_open" (ByRef bOpenFlag As Boolean) As Byte

    Public Declare Function GetReaderWriterMode Lib "felica_for_vb.dll" Alias "get_reader_writer_mode" (ByRef udtReaderWriterMode As StructureReaderWriterMode) As Byte

    Public Declare Function PollingAndGetCardInformation Lib "felica_for_vb.dll" Alias "polling_and_get_card_information" (ByRef udtPolling As StructurePolling, ByRef bytNumberOfCards As Byte, ByRef udtCardInformation As StructureCardInformation) As Byte

    Public Declare Function PollingAndRequestService Lib "felica_for_vb.dll" Alias "polling_and_request_service" (ByRef polling As StructurePolling, ByRef udtInputRequestService As InputStructureRequestService, ByRef udtCardInformation As StructureCardInformation, ByRef udtOutputRequestService As OutputStructureRequestService) As Byte

    Public Declare Function GetLastErrorTypes Lib "felica_for_vb.dll" Alias "get_last_error_types" (ByRef lngFeliCaErrorType As Int32, ByRef lngRwErrorType As Int32) As Byte

#End Region

#Region "FeliCaライブラリ・リーダー/ライターコントロールライブラリFeliCa関連関数"

    Public Declare Function WriteBlockWithoutEncryption Lib "felica_for_vb.dll" Alias "write_block_without_encryption" (ByRef udtInputWriteBlockWithoutEncryption As InputStructureWriteBlockWithoutEncryption, ByRef udtOutputWriteBlockWithoutEncryption As OutputStructureWriteBlockWithoutEncryption) As Byte

    Public Declare Function ReadBlockWithoutEncryption Lib "felica_for_vb.dll" Alias "read_block_without_encryption" (ByRef udtInputReadBlockWithoutEncryption As InputStructureReadBlockWithoutEncryption, ByRef udtOutputReadBlockWithoutEncryption As OutputStructureReadBlockWithoutEncryption) As Byte

    Public Declare Function PollingAndSearchServiceCode Lib "felica_for_vb.dll" Alias "polling_and_search_service_code" (ByRef udtPolling As StructurePolling, ByRef udtInputSearchServiceCode As InputStructureSearchServiceCode, ByRef udtCardInformation As StructureCardInformation, ByRef udtOutputSearchServiceCode As OutputStructureSearchServiceCode) As Byte

    Public Declare Function PollingAndRequestSystemCode Lib "felica_for_vb.dll" Alias "polling_and_request_system_code" (ByRef udtPolling As StructurePolling, ByRef udtInputRequestSystemCode As InputStructureRequestSystemCode, ByRef udtCardInformation As StructureCardInformation, ByRef udtOutputRequestSystemCode As OutputStructureRequestSystemCode) As Byte

    ''' <summary>
    ''' Sends a caller-built card command packet described by InputStructureDumb, with its timeout
    ''' and retry count, and receives the response packet fields in OutputStructureDumb.
    ''' </summary>
    Public Declare Function Dumb Lib "felica_for_vb.dll" Alias "dumb" (ByRef udtInputDumb As InputStructureDumb, ByRef udtOutputDumb As OutputStructureDumb) As Byte

#End Region

End Class
