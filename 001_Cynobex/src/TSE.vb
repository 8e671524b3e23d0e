Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Globalization
Imports System.Runtime.InteropServices
Imports System.IO

''' <summary>
''' Wrapper class to interface Cynobex with the TSE API
''' </summary>
Public Class TSE

#Region "Declarations of global constants and variables"

    ''' <summary>
    ''' Used as the no-limit default for transaction numbers and endDate in ExportData.
    ''' </summary>
    Public Const MAX_UINT32 As UInt32 = 4294967295UI

    Public Const MAX_UPDATE_TIME As Long = 4102441200L ' 2099-12-31T23:00:00Z (UTC)

    ''' <summary>
    ''' Same value as MAX_UINT32, held as a Long.
    ''' </summary>
    Public Const MAX_TIME As Long = 4294967295L

#End Region

#Region "DLL declarations"

    ''' <summary>
    ''' Every entry point below binds to this library, which is loaded at the first native call.
    ''' If it cannot be loaded, the error appears at that call rather than when the class loads.
    ''' </summary>
    Private Const seApiDll As String = "se-api-c.dll"
    ''' <summary>
    ''' Cdecl means the caller removes the arguments. It must match how the library exports its
    ''' functions, or the stack is left unbalanced after each call.
    ''' </summary>
    Private Const seApiCcv As CallingConvention = CallingConvention.Cdecl

    ''' <summary>
    ''' Releases buffers the library returned through out pointers or result structures. Each
    ''' such pointer is passed here exactly once, after its data has been copied.
    ''' </summary>
    <DllImport(seApiDll, EntryPoint:="se_free", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Sub Free(memBlock As IntPtr)
    End Sub

    ''' <summary>
    ''' The returned pointer is read up to its terminating NUL by the wrapper and is not passed
    ''' to se_free.
    ''' </summary>
    <DllImport(seApiDll, EntryPoint:="se_getApiVersionString", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Function GetApiVersionStringSub() As IntPtr
    End Function

    ''' <summary>
    ''' versionLength receives the byte count of the returned buffer, which GetApiVersion copies
    ''' without freeing.
    ''' </summary>
    <DllImport(seApiDll, EntryPoint:="se_getApiVersion", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Function GetApiVersionSub(ByRef versionLength As Integer) As IntPtr
    End Function

    <DllImport(seApiDll, EntryPoint:="se_getImplementationVersionString", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Function GetImplementationVersionStringSub() As IntPtr
    End Function

    <DllImport(seApiDll, EntryPoint:="se_getImplementationVersion", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Function GetImplementationVersionSub(ByRef versionLength As Integer) As IntPtr
    End Function

    <DllImport(seApiDll, EntryPoint:="se_getUniqueId", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Function GetUniqueIdSub(ByRef idLength As Integer) As IntPtr
    End Function

    ''' <summary>
    ''' Out-pointer pattern: on success the library sets a buffer and its length, and the
    ''' wrapper copies the buffer and frees it.
    ''' </summary>
    <DllImport(seApiDll, EntryPoint:="se_getCertificationId", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Function GetCertificationIdSub(ByRef certificationIdSub As IntPtr, ByRef certificationIdLengthSub As Integer) As SeReturnCode
    End Function

    <DllImport(seApiDll, EntryPoint:="se_getFirmwareId", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Function GetFirmwareIdSub() As IntPtr
    End Function

    <DllImport(seApiDll, EntryPoint:="se_getLifeCycleState", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Function GetLifeCycleStateSub(ByRef lcs As SeLCS) As SeReturnCode
    End Function

    ''' <summary>
    ''' Strings are marshalled as ANSI char*. The length arguments the wrappers pass are .NET
    ''' character counts, which equal byte counts only when every character maps to a single
    ''' ANSI byte.
    ''' </summary>
    <DllImport(seApiDll, EntryPoint:="se_open", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Function OpenSub(configFileName As String, configFileNameLength As Integer) As SeReturnCode
    End Function

    <DllImport(seApiDll, EntryPoint:="se_openDirect", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Function OpenDirectSub(devicePath As String, timeout As Integer) As SeReturnCode
    End Function

    <DllImport(seApiDll, EntryPoint:="se_close", CallingConvention:=seApiCcv)>
    Private Shared Function CloseSub() As SeReturnCode
    End Function

    <DllImport(seApiDll, EntryPoint:="se_getPinStatus", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Function GetPinStatusSub(ByRef pinState As SePinStateFlags) As SeReturnCode
    End Function

    ''' <summary>
    ''' Byte arrays are passed as pointers to their first element for the duration of the call,
    ''' with their lengths in the separate arguments.
    ''' </summary>
    <DllImport(seApiDll, EntryPoint:="se_initializePinValues", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Function InitializePinValuesSub(adminPin As Byte(), adminPinLength As Integer, adminPuk As Byte(), adminPukLength As Integer,
                                                   timeAdminPin As Byte(), timeAdminPinLength As Integer, timeAdminPuk As Byte(), timeAdminPukLength As Integer) As SeReturnCode
    End Function

    ''' <summary>
    ''' This declaration and the next share a name: the call without an argument binds to
    ''' se_initialize, and the one with a description binds to se_initialize1.
    ''' </summary>
    <DllImport(seApiDll, EntryPoint:="se_initialize", CallingConvention:=seApiCcv)>
    Private Shared Function InitializeSub() As SeReturnCode
    End Function

    <DllImport(seApiDll, EntryPoint:="se_initialize1", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Function InitializeSub(description As String) As SeReturnCode
    End Function

    <DllImport(seApiDll, EntryPoint:="se_deactivateTSE", CallingConvention:=seApiCcv)>
    Private Shared Function DeactivateTSESub() As SeReturnCode
    End Function

    <DllImport(seApiDll, EntryPoint:="se_activateTSE", CallingConvention:=seApiCcv)>
    Private Shared Function ActivateTSESub() As SeReturnCode
    End Function

    <DllImport(seApiDll, EntryPoint:="se_mapERStoKey", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Function MapERStoKeySub(clientId As String, clientIdLength As Integer, serialNumberKey As Byte(), serialNumberLength As Integer) As SeReturnCode
    End Function

    <DllImport(seApiDll, EntryPoint:="se_updateTime", CallingConvention:=seApiCcv)>
    Private Shared Function UpdateTimeSub(unixTime As Long) As SeReturnCode
    End Function

    <DllImport(seApiDll, EntryPoint:="se_disableSecureElement", CallingConvention:=seApiCcv)>
    Private Shared Function DisableSecureElementSub() As SeReturnCode
    End Function

    ''' <summary>
    ''' The result structure is passed by reference, so its layout must match the native struct;
    ''' its pointer fields are freed after copying.
    ''' </summary>
    <DllImport(seApiDll, EntryPoint:="se_startTransaction", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Function StartTransactionSub(clientId As String, clientIdLength As Integer, processData As Byte(), processDataLength As Integer, processType As String,
                                                processTypeLength As Integer, additionalData As Byte(), additionalDataLength As Integer,
                                                ByRef transactionResult As StartTransactionSubResult) As SeReturnCode
    End Function

    <DllImport(seApiDll, EntryPoint:="se_updateTransaction", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Function UpdateTransactionSub(clientId As String, clientIdLength As Integer, transactionNumber As UInt32, processData As Byte(), processDataLength As Integer,
                                                 processType As String, processTypeLength As Integer, ByRef transactionResult As UpdateTransactionSubResult) As SeReturnCode
    End Function

    <DllImport(seApiDll, EntryPoint:="se_finishTransaction", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Function FinishTransactionSub(clientId As String, clientIdLength As Integer, transactionNumber As UInt32, processData As Byte(), processDataLength As Integer,
                                                 processType As String, processTypeLength As Integer, additionalData As Byte(), additionalDataLength As Integer,
                                                 ByRef transactionResult As FinishTransactionSubResult) As SeReturnCode
    End Function

    <DllImport(seApiDll, EntryPoint:="se_getOpenTransactions", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Function GetOpenTransactionsSub(ByRef transactionNumbersSub As IntPtr, ByRef transactionNumbersLengthSub As Integer) As SeReturnCode
    End Function

    <DllImport(seApiDll, EntryPoint:="se_exportData", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Function ExportDataSub(clientId As String, clientIdLength As Integer,
                                          transactionNumber As UInt32, startTransactionNumber As UInt32, endTransactionNumber As UInt32,
                                          startDate As Int64, endDate As Int64,
                                          maximumNumberRecords As Integer,
                                          ByRef exportedDataSub As IntPtr, ByRef exportedDataLengthSub As Integer) As SeReturnCode
    End Function

    <DllImport(seApiDll, EntryPoint:="se_exportDataToFile", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Function ExportDataToFileSub(clientId As String, clientIdLength As Integer,
                                                transactionNumber As UInt32, startTransactionNumber As UInt32, endTransactionNumber As UInt32,
                                                startDate As Int64, endDate As Int64,
                                                maximumNumberRecords As Integer,
                                                fileName As String) As SeReturnCode
    End Function

    <DllImport(seApiDll, EntryPoint:="se_exportDataToStream", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Function ExportDataToStreamSub(clientId As String, clientIdLength As Integer,
                                                  transactionNumber As UInt32, startTransactionNumber As UInt32, endTransactionNumber As UInt32,
                                                  startDate As Int64, endDate As Int64,
                                                  maximumNumberRecords As Integer,
                                                  ByRef stream As IntPtr) As SeReturnCode
    End Function

    <DllImport(seApiDll, EntryPoint:="se_exportMoreData", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Function ExportMoreDataSub(serialNumberKey As Byte(), serialNumberLength As Integer, previousSignatureCounter As UInt32, maximumNumberRecords As Integer,
                                              ByRef exportedDataSub As IntPtr, ByRef exportedDataLengthSub As Integer) As SeReturnCode
    End Function

    <DllImport(seApiDll, EntryPoint:="se_exportMoreDataToFile", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Function ExportMoreDataToFileSub(serialNumberKey As Byte(), serialNumberLength As Integer, previousSignatureCounter As UInt32, maximumNumberRecords As Integer,
                                                    fileName As String) As SeReturnCode
    End Function

    <DllImport(seApiDll, EntryPoint:="se_exportMoreDataToStream", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Function ExportMoreDataToStreamSub(serialNumberKey As Byte(), serialNumberLength As Integer, previousSignatureCounter As UInt32, maximumNumberRecords As Integer,
                                                      ByRef stream As IntPtr) As SeReturnCode
    End Function

    <DllImport(seApiDll, EntryPoint:="se_deleteStoredDataUpTo", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Function DeleteStoredDataUpToSub(serialNumberKey As Byte(), serialNumberLength As Integer, signatureCounter As UInt32) As SeReturnCode
    End Function

    <DllImport(seApiDll, EntryPoint:="se_exportCertificates", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Function ExportCertificatesSub(ByRef certificatesSub As IntPtr, ByRef certificatesLengthSub As Integer) As SeReturnCode
    End Function

    <DllImport(seApiDll, EntryPoint:="se_getCertificateExpirationDate", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Function GetCertificateExpirationDateSub(serialNumberKey As Byte(), serialNumberLength As Integer, ByRef expirationDate As Int64) As SeReturnCode
    End Function

    <DllImport(seApiDll, EntryPoint:="se_getERSMappings", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Function GetERSMappingsSub(ByRef mappingDataSub As IntPtr, ByRef mappingDataLengthSub As Integer) As SeReturnCode
    End Function

    <DllImport(seApiDll, EntryPoint:="se_readLogMessage", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Function ReadLogMessageSub(ByRef logMessageSub As IntPtr, ByRef logMessageLengthSub As Integer) As SeReturnCode
    End Function

    <DllImport(seApiDll, EntryPoint:="se_exportSerialNumbers", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Function ExportSerialNumbersSub(ByRef serialNumbersSub As IntPtr, ByRef serialNumbersLengthSub As Integer) As SeReturnCode
    End Function

    <DllImport(seApiDll, EntryPoint:="se_getMaxNumberOfClients", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Function GetMaxNumberOfClientsSub(ByRef maxNumberClients As UInt32) As SeReturnCode
    End Function

    <DllImport(seApiDll, EntryPoint:="se_getCurrentNumberOfClients", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Function GetCurrentNumberOfClientsSub(ByRef currentNumberClients As UInt32) As SeReturnCode
    End Function

    <DllImport(seApiDll, EntryPoint:="se_getMaxNumberOfTransactions", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Function GetMaxNumberOfTransactionsSub(ByRef maxNumberTransactions As UInt32) As SeReturnCode
    End Function

    <DllImport(seApiDll, EntryPoint:="se_getCurrentNumberOfTransactions", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Function GetCurrentNumberOfTransactionsSub(ByRef currentNumberTransactions As UInt32) As SeReturnCode
    End Function

    <DllImport(seApiDll, EntryPoint:="se_getTransactionCounter", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Function GetTransactionCounterSub(ByRef transactionCounter As UInt32) As SeReturnCode
    End Function

    <DllImport(seApiDll, EntryPoint:="se_getTotalLogMemory", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Function GetTotalLogMemorySub(ByRef sizeOfMemory As UInt64) As SeReturnCode
    End Function

    <DllImport(seApiDll, EntryPoint:="se_getAvailableLogMemory", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Function GetAvailableLogMemorySub(ByRef sizeOfMemory As UInt64) As SeReturnCode
    End Function

    <DllImport(seApiDll, EntryPoint:="se_getSignatureCounter", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Function GetSignatureCounterSub(serialNumberKey As Byte(), serialNumberLength As Integer, ByRef signatureCounter As UInt32) As SeReturnCode
    End Function

    <DllImport(seApiDll, EntryPoint:="se_getSupportedTransactionUpdateVariants", CallingConvention:=seApiCcv)>
    Private Shared Function GetSupportedTransactionUpdateVariantsSub(ByRef supportedUpdateVariants As SeUpdateVariants) As SeReturnCode
    End Function

    <DllImport(seApiDll, EntryPoint:="se_getTimeSyncVariant", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Function GetTimeSyncVariantSub(ByRef supportedSyncVariant As SeSyncVariants) As SeReturnCode
    End Function

    <DllImport(seApiDll, EntryPoint:="se_getSignatureAlgorithm", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Function GetSignatureAlgorithmSub(ByRef signatureAlgorithmSub As IntPtr, ByRef signatureAlgorithmLengthSub As Integer) As SeReturnCode
    End Function

    <DllImport(seApiDll, EntryPoint:="se_getTimeSyncInterval", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Function GetTimeSyncIntervalSub(ByRef timeSyncInterval As UInt32) As SeReturnCode
    End Function

    <DllImport(seApiDll, EntryPoint:="se_deleteStoredData", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Function DeleteStoredDataSub() As SeReturnCode
    End Function

    ''' <summary>
    ''' remainingRetries is a 16-bit value, written together with authenticationResult.
    ''' </summary>
    <DllImport(seApiDll, EntryPoint:="se_authenticateUser", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Function AuthenticateUserSub(userId As String, userIdLength As Integer, pin As Byte(), pinLength As Integer, ByRef authenticationResult As SeAuthenticationResult,
                                                ByRef remainingRetries As Int16) As SeReturnCode
    End Function

    <DllImport(seApiDll, EntryPoint:="se_logOut", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Function LogOutSub(userId As String, userIdLength As Integer) As SeReturnCode
    End Function

    <DllImport(seApiDll, EntryPoint:="se_unblockUser", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Function UnblockUserSub(userId As String, userIdLength As Integer, puk As Byte(), pukLength As Integer, newPin As Byte(), newPinLength As Integer,
                                           ByRef unblockResult As SeUnblockResult) As SeReturnCode
    End Function

    <DllImport(seApiDll, EntryPoint:="se_getWearIndicator", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Function GetWearIndicatorSub(ByRef wearIndicator As UInt32) As SeReturnCode
    End Function

    <DllImport(seApiDll, EntryPoint:="se_exportPublicKey", CharSet:=CharSet.Ansi, CallingConvention:=seApiCcv)>
    Private Shared Function ExportPublicKeySub(serialNumberKey As Byte(), serialNumberLength As Integer, ByRef exportedPublicKeySub As IntPtr, ByRef exportedPublicKeyLengthSub As Integer) As SeReturnCode
    End Function

#End Region

#Region "Type declarations"

    ''' <summary>
    ''' Filled field by field by AuthenticateUserSub through its two ByRef arguments.
    ''' </summary>
    Public Structure AuthenticateUserResult

        ' Content of const 0xC101 (se_CON_AUTHENTICATION_RESULT_CON)
        Public authenticationResult As SeAuthenticationResult

        ' Content of const 0xC002 (se_CON_RETRY_CON)
        Public remainingRetries As Int16

    End Structure

    ''' <summary>
    ''' Values equal bits 7-6 of the identifier octet as extracted in AsnHeader.Fill.
    ''' </summary>
    Public Enum AsnClass As UInt16

        ClassUniversal = &H0
        ClassApplication = &H1
        ClassContext = &H2
        ClassPrivate = &H3

    End Enum

    ''' <summary>
    ''' Value equals bit 5 of the identifier octet.
    ''' </summary>
    Public Enum AsnForm As UInt16

        FormPrimitive = &H0
        FormConstructed = &H1

    End Enum

    ''' <summary>
    ''' tag and universalTag share the four bytes at offset 4, so writing either one sets the
    ''' other. universalTag is only meaningful when class is ClassUniversal.
    ''' </summary>
    <StructLayout(LayoutKind.Explicit)>
    Public Structure AsnHeader

        <FieldOffset(&H0)>
        Public [class] As AsnClass
        <FieldOffset(&H2)>
        Public form As AsnForm
        <FieldOffset(&H4)>
        Public tag As UInt32
        <FieldOffset(&H4)>
        Public universalTag As AsnUniversalTag
        <FieldOffset(&H8)>
        Public offset As Integer
        <FieldOffset(&HC)>
        Public length As Integer

        ''' <summary>
        ''' Decodes the header of an encoded ASN.1 component in a byte array holding
        ''' an encoded byte array at the beginning. On return, the structure is filled 
        ''' with the class information and offset and length of the data (without the 
        ''' ASN.1 header)
        ''' </summary>
        ''' <param name="octets">Byte array with encoded data</param>
        ''' <returns>On success, the byte array and structure indicate the offset and length 
        ''' of the ASN.1 object and true is returned. On failure, a byte array and 
        ''' structure are provided to contain uninterpretable information and false is 
        ''' returned.</returns>
        Public Function Fill(octets As Byte()) As Boolean

            ' The position is kept in locals, so callers of this overload see only the header
            ' fields. An empty array returns False.
            Dim ofs As Integer = 0
            Dim len As Integer = octets.Length

            Return Fill(octets, ofs, len)

        End Function

        ''' <summary>
        ''' Decodes the header of an encoded ASN.1 component in a byte array at
        ''' a specified offset and length. On return, the structure is filled 
        ''' with the class information and offset and length of the data (without the 
        ''' ASN.1 header). If successfull the len paramter will be updated accordingly,
        ''' so that calls can be repeated in a loop in case of sequences
        ''' </summary>
        ''' <param name="octets">Byte array with encoded data</param>
        ''' <param name="ofs">Offset for data array, update on successful return</param>
        ''' <param name="len">Length of the component, update on successfull return</param>
        ''' <returns>On success, the offset and length parameters and the stucure indicate the 
        ''' offset and length of the ASN.1 object and true is returned. On failure, the 
        ''' offset and length parameters and structure are provided to contain uninterpretable 
        ''' information and false is returned.</returns>
        Public Function Fill(octets As Byte(), ByRef ofs As Integer, ByRef len As Integer) As Boolean

            ' An element needs at least an identifier octet and one length octet, so fewer
            ' than two bytes left in the array at ofs cannot hold a header. On every False
            ' return ofs and len stay as passed; only fields of this structure may have
            ' changed.
            If octets.Length < ofs + 2 Then

                ' An ASN.1 block requires at least two octets

                Return False

            End If

            offset = ofs
            ' last is the exclusive end of the region being decoded. A len that reaches past
            ' the array is clamped to the array end: with 10 octets, ofs 2 and len 100, last
            ' is 10; with len 5 it is 7.
            Dim last As Integer = If(len > octets.Length - ofs, octets.Length, ofs + len)

            ' Identifier octet layout: bits 7-6 are the class, bit 5 is the constructed flag,
            ' bits 4-0 are the tag. For example, 0x30 gives class 0, constructed, tag 16; 0x81
            ' gives class 2 (context), primitive, tag 1.
            [class] = CType((octets(offset) And &HC0) >> 6, AsnClass)
            form = CType((octets(offset) And &H20) >> 5, AsnForm)
            tag = octets(offset) And &H1F

            ' All five low bits set marks the multi-octet tag form. Each following octet
            ' contributes 7 bits, most significant first, and bit 8 set means another octet
            ' follows. Example: 1F 81 01 yields tag (1 << 7) + 1 = 129.
            If &H1F = tag Then

                ' Tag uses more than 5 bits and follows the ASN.1 LUT coding scheme

                tag = 0

                Do

                    offset += 1
                    ' Each further octet is checked against last before it is read. A tag that
                    ' runs off the region returns False instead of reading past it.
                    If offset >= last Then

                        Return False

                    End If

                    ' Extract next 7 bits and add to current value

                    tag <<= 7
                    tag += CUInt(octets(offset) And &H7F)

                Loop While 0 <> (octets(offset) And &H80)
            End If

            ' Extract length information

            offset += 1
            If offset >= last Then

                Return False

            End If

            ' Lengths 0 to 127 are stored directly in this single octet.
            length = octets(offset)

            ' With bit 8 set, the low 7 bits give the number of following length octets, read
            ' big-endian. Example: 82 01 F4 means two octets and a length of 0x01F4 = 500. A
            ' lone 0x80 reads no octets and so gives length 0.
            If length > &H7F Then

                ' Length uses more than 7 bits

                Dim lengthOctets As Integer = length And &H7F

                length = 0

                For i As Integer = 1 To lengthOctets

                    length <<= 8

                    offset += 1
                    If offset >= last Then

                        Return False

                    End If

                    length += octets(offset)

                Next
            End If

            ' offset now points at the first content octet. The offset and length of this
            ' structure describe the content only, without the header.
            offset += 1

            ' The content must lie completely inside the region. A truncated element is
            ' rejected rather than cut short.
            If last < offset + length Then

                Return False

            End If

            ' On success ofs moves past the whole element and len shrinks to what is left of
            ' the region, so repeated calls walk the siblings of a sequence. Example: at ofs 0
            ' with len 10 and octets 30 03 ..., offset becomes 2, length 3, ofs 5 and len 5.
            ofs = offset + length
            len = last - ofs

            Return True

        End Function

    End Structure

    ''' <summary>
    ''' value holds a List(Of AsnStruct) for constructed elements and a Byte() for primitive
    ''' ones, as DecodeAsn sets it. Code that casts value must check the form first.
    ''' </summary>
    <StructLayout(LayoutKind.Explicit)>
    Public Structure AsnStruct

        <FieldOffset(&H0)>
        Public [class] As AsnClass
        <FieldOffset(&H2)>
        Public form As AsnForm
        <FieldOffset(&H4)>
        Public tag As UInt32
        <FieldOffset(&H4)>
        Public universalTag As AsnUniversalTag
        <FieldOffset(&H8)>
        Public value As Object

        ''' <summary>
        ''' Tests, if an ASN.1 structure contains a constructed value or not.
        ''' </summary>
        ''' <returns>True, of the ASN.1 structure contains a constructed value. 
        ''' False, if the ASN.1 structure contains a primitive value</returns>
        Public Function IsConstructed() As Boolean

            Return AsnForm.FormConstructed = form

        End Function

        ''' <summary>
        ''' Tests, if an ASN.1 structure is a specific universal structure
        ''' </summary>
        ''' <param name="cmpForm">ASN.1 form</param>
        ''' <param name="cmpUniversalTag">ASN.1 universal tag</param>
        ''' <returns>True, if both the ASN.1 form and the universal tag match
        ''' the value of the ASN.1 struct. False otherwise.</returns>
        Public Function IsUniversal(cmpForm As AsnForm, cmpUniversalTag As AsnUniversalTag) As Boolean

            Return (AsnClass.ClassUniversal = [class]) AndAlso (cmpForm = form) AndAlso (cmpUniversalTag = universalTag)

        End Function

        ''' <summary>
        ''' Tests, if an ASN.1 structure is a specific structure
        ''' </summary>
        ''' <param name="cmpClass">ASN.1 class</param>
        ''' <param name="cmpForm">ASN.1 form</param>
        ''' <param name="cmpTag">ASN.1 tag</param>
        ''' <returns>True, if ASN.1 class, form and tag match the value of
        ''' the ASN.1 struct. False otherwise.</returns>
        Public Function IsEqual(cmpClass As AsnClass, cmpForm As AsnForm, cmpTag As UInt32) As Boolean

            Return (cmpClass = [class]) AndAlso (cmpForm = form) AndAlso (cmpTag = tag)

        End Function

    End Structure

    ''' <summary>
    ''' Sequence and SequenceOf share 16, and Set and SetOf share 17, so these pairs cannot be
    ''' told apart by tag. 15 has no member.
    ''' </summary>
    Public Enum AsnUniversalTag As UInt32

        TagEOC = 0
        TagBoolean = 1
        TagInteger = 2
        TagBitString = 3
        TagOctetString = 4
        TagNull = 5
        TagObjectIdentifier = 6
        TagObjectDescriptor = 7
        TagExternal = 8
        TagReal = 9
        TagEnumerated = 10
        TagEmbeddedPDV = 11
        TagUTF8Str = 12
        TagRelativeObjectIdentifier = 13
        TagTime = 14
        TagSequence = 16
        TagSequenceOf = 16
        TagSet = 17
        TagSetOf = 17
        TagNumericStr = 18
        TagPrintableStr = 19
        TagT61Str = 20
        TagVideotexStr = 21
        TagIA5Str = 22
        TagUTCTime = 23
        TagGeneralizedTime = 24
        TagGraphicStr = 25
        TagVisibleStr = 26
        TagGeneralStr = 27
        TagUniversalStr = 28
        TagUnrestrictedCharacterString = 29
        TagBMPStr = 30
        TagDate = 31
        TagTimeOfDay = 32
        TagDateTime = 33
        TagDuration = 34
        TagOidIri = 35
        TagRelativeOidIri = 36

    End Enum

    ''' <summary>
    ''' Cache of PINs keyed by user ID, with at most one entry per user. The cached arrays are
    ''' the callers' own arrays, not copies.
    ''' </summary>
    Private Structure PinList
        Friend cache As List(Of PinEntry)
        Friend pinLength As Integer

        ''' <summary>
        ''' pinLength is set only here. Length reports it, and callers compare PIN lengths
        ''' against it.
        ''' </summary>
        Friend Sub New(pinLength As Integer)

            cache = New List(Of PinEntry)()
            Me.pinLength = pinLength

        End Sub

        ''' <summary>
        ''' SetPin checks the literal 8 rather than this value. Both must agree for cached PINs
        ''' to be accepted by AuthenticateUser.
        ''' </summary>
        Friend ReadOnly Property Length() As Integer
            Get
                Return pinLength
            End Get
        End Property

        Friend Sub Clear()

            cache.Clear()

        End Sub

        ''' <summary>
        ''' String.Equals compares ordinally and case-sensitively, so "TimeAdmin" and
        ''' "timeadmin" are different entries.
        ''' </summary>
        Friend Function Exists(userId As String) As Boolean

            For Each pe As PinEntry In cache
                If pe.userId.Equals(userId) Then

                    Return True

                End If
            Next

            Return False

        End Function

        Friend Function GetPin(userId As String) As Byte()

            For Each pe As PinEntry In cache
                If pe.userId.Equals(userId) Then

                    Return pe.pin

                End If
            Next

            ' Absence gives an empty array rather than Nothing. Callers detect it because its
            ' length differs from Length.
            Return New Byte(-1) {}

        End Function

        ''' <summary>
        ''' A PIN of exactly 8 bytes adds or replaces the user's entry; Nothing or any other
        ''' length removes it. Callers use the one-argument form to drop a user.
        ''' </summary>
        Friend Sub SetPin(userId As String, Optional pin As Byte() = Nothing)

            Dim pe As PinEntry
            Dim ofs As Integer = 0

            ' After the loop, ofs equals cache.Count when the user has no entry.
            While ofs <= cache.Count - 1
                If cache(ofs).userId.Equals(userId) Then

                    Exit While

                End If
                ofs += 1
            End While

            If ofs < cache.Count Then
                If pin IsNot Nothing AndAlso 8 = pin.Length Then

                    ' PinEntry is a structure and the list indexer returns a copy, so the
                    ' changed copy must be written back.
                    pe = cache(ofs)
                    pe.pin = pin
                    cache(ofs) = pe

                Else
                    cache.RemoveAt(ofs)
                End If
            Else
                If pin IsNot Nothing AndAlso 8 = pin.Length Then

                    pe = New PinEntry() With {.userId = userId, .pin = pin}
                    cache.Add(pe)

                End If
            End If

        End Sub

        Friend Structure PinEntry

            Friend userId As String
            Friend pin As Byte()

        End Structure

    End Structure

    ''' <summary>
    ''' Filled by GetERSMappingsAsList, with clientId decoded using the system ANSI code page.
    ''' </summary>
    Public Structure ERSMapping
        Public clientId As String
        Public serialNumberKey As Byte()

    End Structure

    Public Structure FinishTransactionResult
        Public logTime As UInt64
        Public serialNumber As Byte()
        Public signatureCounter As UInt32
        Public signatureValue As Byte()

    End Structure

    ''' <summary>
    ''' Field order and types must match the native result struct exactly, since it is
    ''' marshalled by reference with the default sequential layout. serialNumber and
    ''' signatureValue point to library memory that is freed after copying.
    ''' </summary>
    Private Structure FinishTransactionSubResult
        Public logTime As UInt64
        Public serialNumber As IntPtr
        Public serialNumberLength As Integer
        Public signatureCounter As UInt32
        Public signatureValue As IntPtr
        Public signatureValueLength As Integer

    End Structure

    ''' <summary>
    ''' Both array references sit at offset 0, so one array object can be read as Integer() or
    ''' as UInt32() without copying.
    ''' </summary>
    <StructLayout(LayoutKind.Explicit)>
    Private Structure SUInteger
        <FieldOffset(&H0)>
        Public i32 As Integer()
        <FieldOffset(&H0)>
        Public u32 As UInt32()
    End Structure

    ''' <summary>
    ''' Flags byte array for the TSE's authentication status
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum SeAuthenticationResult

        ''' <summary>
        ''' Authentifizierung erfolgreich
        ''' </summary>
        ''' <remarks></remarks>
        authenticationOk = &H0

        ''' <summary>
        ''' Passwort falsch eingegeben, weitere Versuche möglich
        ''' </summary>
        ''' <remarks></remarks>
        authenticationFailed = &H1

        ''' <summary>
        ''' Passwort falsch, keine weiteren Versuche mehr möglich
        ''' </summary>
        ''' <remarks></remarks>
        authenticationPinIsBlocked = &H2

        ''' <summary>
        ''' Name falsch
        ''' </summary>
        ''' <remarks></remarks>
        authenticationUnknownUserId = &H3

        authenticationError = &H4

    End Enum

    ''' <summary>
    ''' Flags byte array for the TSE's life cycle status
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum SeLCS

        ''' <summary>
        ''' Can't read the cycle status from the TSE
        ''' </summary>
        ''' <remarks></remarks>
        lcsUnknown = &H0

        ''' <summary>
        ''' TSE ist noch nicht initialisiert und in Betrieb genommen. Kann jedoch jetzt initialisiert werden
        ''' </summary>
        ''' <remarks></remarks>
        lcsNotInitialized = &H1

        ''' <summary>
        ''' TSE ist in Betrieb genommen, hat aber noch keine korrekte Zeit bekommen
        ''' </summary>
        ''' <remarks></remarks>
        lcsNoTime = &H2

        ''' <summary>
        ''' TSE ist in Betrieb und einsatzbereit
        ''' </summary>
        ''' <remarks></remarks>
        lcsActive = &H3

        ''' <summary>
        ''' TSE is deactivated
        ''' </summary>
        ''' <remarks></remarks>
        lcsDeactivated = &H4

        ''' <summary>
        ''' TSE wurde deaktiviert, kann aber wieder reaktiviert werden
        ''' </summary>
        ''' <remarks></remarks>
        lcsDisabled = &H5

    End Enum

    ''' <summary>
    ''' Flags byte array for the TSE's PIN status
    ''' </summary>
    ''' <remarks></remarks>
    <Flags()>
    Public Enum SePinStateFlags

        ''' <summary>
        '''TSE ist initialisiert
        ''' </summary>
        ''' <remarks></remarks>
        stateInitialized = &H0

        ''' <summary>
        ''' PIN für Admin bei Initialisierung, Admin-PIN kann zum 1. Mal gesetzt werden
        ''' </summary>
        ''' <remarks></remarks>
        adminPinTransportState = &H1

        ''' <summary>
        ''' PUK für Admin bei Initialisierung, Admin-PIN kann zum 1. Mal zurückgesetzt werden
        ''' </summary>
        ''' <remarks></remarks>
        adminPukTransportState = &H2

        ''' <summary>
        ''' PIN für Time-Admin bei Initialisierung, Time-Admin-PIN kann zum 1. Mal gesetzt werden
        ''' </summary>
        ''' <remarks></remarks>
        timeAdminPinTransportState = &H4

        ''' <summary>
        ''' PIN für Time-Admin bei Initialisierung, Time-Admin-PIN kann zum 1. Mal zurückgesetzt werden
        ''' </summary>
        ''' <remarks></remarks>
        timeAdminPukTransportState = &H8

    End Enum

    ''' <summary>
    ''' Return codes from SE-API.h
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum SeReturnCode

        ''' <summary>
        ''' Method completed successfully
        ''' </summary>
        ''' <remarks></remarks>
        ExecutionOk = &H0

        ' ==================================================================================
        ' Common error codes as defined in SE-API.H
        ' ==================================================================================

        ''' <summary>
        ''' Not all required parameters are provided in the function call
        ''' </summary>
        ''' <remarks></remarks>
        ErrorMissingParameter = &H1000

        ''' <summary>
        ''' Function execution not possible in current TSE lifecycle state
        ''' </summary>
        ''' <remarks></remarks>
        ErrorFunctionNotSupported = &H1001

        ''' <summary>
        ''' Not enough memory available to execute command
        ''' </summary>
        ''' <remarks></remarks>
        ErrorAllocationfailed = &H1002

        ''' <summary>
        ''' The command cannot be executed due to a missing file
        ''' </summary>
        ''' <remarks></remarks>
        ErrorFileNotFound = &H1003

        ''' <summary>
        ''' Communications errors. Please check the physical connection to the TSE
        ''' </summary>
        ''' <remarks></remarks>
        ErrorSECommunicationFailed = &H1004

        ''' <summary>
        ''' The given command data is corrupt or incomplete. Either for internal use or to be exchanged with the TSE.
        ''' This is an implementation error.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorTSECommandDataInvalid = &H1005

        ''' <summary>
        ''' The response from the TSE is invalid, incomplete or cannot be processed.
        ''' This error code is returned in the case of communication mismatch, a faulty TSE or an implementation error
        ''' </summary>
        ''' <remarks></remarks>
        ErrorTSEResponseDataInvalid = &H1006

        ''' <summary>
        ''' An unknown error was reported by the TSE.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorTSEUnknownError = &H1007

        ''' <summary>
        ''' An error occured, while writing to the tar byte stream, i.e., for se_exportDataToStream and
        ''' se_exportMoreDataFromStream 
        ''' </summary>
        ''' <remarks></remarks>
        ErrorStreamWrite = &H1008

        ''' <summary>
        ''' An  IO error occured for internal file system access 
        ''' </summary>
        ''' <remarks></remarks>
        ErrorIO = &H1009

        ''' <summary>
        ''' The operation timed out. The communication with the SE may be hung or the SE is not plugged in or
        ''' initialized.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorTSETimeout = &H100A

        ''' <summary>
        ''' A buffer is too small 
        ''' </summary>
        ''' <remarks></remarks>
        ErrorBufferTooSmall = &H100B

        ''' <summary>
        ''' An error occured for a call into the provided callback 
        ''' </summary>
        ''' <remarks></remarks>
        ErrorCallback = &H100C

        ''' <summary>
        ''' An error while updating the firmware of the TSE 
        ''' </summary>
        ''' <remarks></remarks>
        ErrorTSEFirmwareVersion = &H100D

        ''' <summary>
        ''' An error occured while communicating with the transport layer 
        ''' </summary>
        ''' <remarks></remarks>
        ErrorTransport = &H100E

        ''' <summary>
        ''' TSE did not respond with STARTUP 
        ''' </summary>
        ''' <remarks></remarks>
        ErrorNoStartup = &H100F

        ''' <summary>
        ''' TSE internal storage is exhausted 
        ''' </summary>
        ''' <remarks></remarks>
        ErrorNoStorage = &H1010

        ' ==================================================================================
        ' User management - Authentication service class errors
        ' ==================================================================================

        ''' <summary>
        ''' Authentication via PIN/PUK failed.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorAuthenticationFailed = &H2000

        ''' <summary>
        ''' Unblock via PUK failed.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorUnblockFailed = &H2001

        ' ==================================================================================
        ' TSS service class errors
        ' ==================================================================================

        ''' <summary>
        ''' Reading log message from TSE failed.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorRetrieveLogMessageFailed = &H3000

        ''' <summary>
        ''' Storage failure.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorStorageFailure = &H3001

        ''' <summary>
        ''' Updating of secure time in TSE failed.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorUpdateTimeFailed = &H3002

        ''' <summary>
        ''' Parameter mismatch.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorParameterMismatch = &H3003

        ''' <summary>
        ''' Id not found.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorIdNotFound = &H3004

        ''' <summary>
        ''' No key for client id.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorNoSuchKey = &H3005

        ''' <summary>
        ''' ERS already mapped to key.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorERSalreadyMapped = &H3006

        ''' <summary>
        ''' No ERS available.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorNoERS = &H3007

        ''' <summary>
        ''' No more free key.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorNoKey = &H3008

        ''' <summary>
        ''' Transaction number not found.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorTransactionNumberNotFound = &H3009

        ''' <summary>
        ''' No data available.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorNoDataAvailable = &H300A

        ''' <summary>
        ''' Given maximumNumberRecords cannot be handled with single invocation.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorTooManyRecords = &H300B

        ''' <summary>
        ''' Start transaction failed.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorStartTransactionFailed = &H300C

        ''' <summary>
        ''' Update transaction failed.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorUpdateTransactionFailed = &H300D

        ''' <summary>
        ''' Finish transaction failed.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorFinishTransactionFailed = &H300E

        ''' <summary>
        ''' Restoring a stored TSE failed.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorRestoreFailed = &H300F

        ''' <summary>
        ''' Storing of initial creation data failed.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorStoringInitDataFailed = &H3010

        ''' <summary>
        ''' Export of Certificates failed.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorExportCertFailed = &H3011

        ''' <summary>
        ''' The log message is no longer available.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorNoLogMessage = &H3012

        ''' <summary>
        ''' The log message could not be read.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorReadingLogMessage = &H3013

        ''' <summary>
        ''' No transaction.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorNoTransaction = &H3014

        ''' <summary>
        ''' Executing command while SE API is not initialized.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorSeApiNotInitialized = &H3015

        ''' <summary>
        ''' Executing command while SE API is deactivated.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorSeApiDeactivated = &H3016

        ''' <summary>
        ''' Executing command tried to deactivate SE API while SE API is not initialized or deactivated.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorSeApiNotDeactivated = &H3017

        ''' <summary>
        ''' Executing command while secure elements time is not set.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorTimeNotSet = &H3018

        ''' <summary>
        ''' Executing command while certificate is already expired.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorCertificateExpired = &H3019

        ''' <summary>
        ''' Executing function requires the secure element to be enabled.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorSecureElementDisabled = &H301A

        ''' <summary>
        ''' User is not authorized to execute this function.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorUserNotAuthorized = &H301B

        ''' <summary>
        ''' User is not authenticated.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorUserNotAuthenticated = &H301C

        ''' <summary>
        ''' If function uses description to initialize SE API, the manufacturer has not yet set a description.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorDescriptionNotSetByManufacturer = &H301D

        ''' <summary>
        ''' If function is executed by the manufacturer, the manufacturer has already set a description.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorDescriptionSetByManufacturer = &H301E

        ''' <summary>
        ''' Export List of Serial Numbers failed.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorExportSerialNumbersFailed = &H301F

        ''' <summary>
        ''' Get maximum number of clients supported by TSE failed.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorGetMaxNumberOfClientsFailed = &H3020

        ''' <summary>
        ''' Get current number of clients supported by TSE failed.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorGetCurrentNumberOfClientsFailed = &H3021

        ''' <summary>
        ''' Get maximum number of transactions supported by TSE failed.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorGetMaxNumberTransactionsFailed = &H3022

        ''' <summary>
        ''' Get current number of transactions active.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorGetCurrentNumberOfTransactionsFailed = &H3023

        ''' <summary>
        ''' Get supported transaction update variants of TSE failed.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorGetSupportedUpdateVariantsFailed = &H3024

        ''' <summary>
        ''' Delete stored data failed.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorDeleteStoredDataFailed = &H3025

        ''' <summary>
        ''' Stored data was not exported.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorUnexportedStoredData = &H3026

        ''' <summary>
        ''' Create signature of system operation failed.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorSigningSystemOperationDataFailed = &H3027

        ''' <summary>
        ''' UserId of a log-in or log-out command was not managed in function se_manageUsers.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorUserIdNotManaged = &H3028

        ''' <summary>
        ''' UserId of a log-in command was already authenticated.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorUserIdNotAuthenticated = &H3029

        ''' <summary>
        ''' Disabling Secure Element failed.
        ''' </summary>
        ''' <remarks></remarks>
        ErrorDisableSecureElementFailed = &H302A

        ''' <summary>
        ''' SD error classes start here
        ''' </summary>
        ''' <remarks></remarks>
        ErrorClassSD = &H4000

    End Enum

    ''' <summary>
    ''' Selects which time synchronization variant will be executed in the Update time command.
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum SeSyncVariants

        ''' <summary>
        ''' If no timestamp is given, the system time is used and set to security module
        ''' </summary>
        ''' <remarks></remarks>
        noInput = &H0

        ''' <summary>
        ''' timeValueChar32 is a char32[] containing the UTC Time as ASN.1 string
        ''' </summary>
        ''' <remarks></remarks>
        utcTime = &H1

        ''' <summary>
        ''' timeValueChar32 is a char32[] containing the Generalized Time as ASN.1 string
        ''' </summary>
        ''' <remarks></remarks>
        generalizedTime = &H2

        ''' <summary>
        ''' timeValueChar32 contains the number of seconds since 1970-01-01T00:00:00Z
        ''' </summary>
        ''' <remarks></remarks>
        unixTime = &H3

    End Enum

    ''' <summary>
    ''' Result values used after different unblock commands have been perfomed
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum SeUnblockResult

        ''' <summary>
        ''' Unblocking ok
        ''' </summary>
        ''' <remarks></remarks>
        unblockOk = &H0

        ''' <summary>
        ''' Unblock failed, wrong PUK, but other unblocks possible
        ''' </summary>
        ''' <remarks></remarks>
        unblockFailed = &H1

        ''' <summary>
        ''' Unblock failed, wrong PUK, no further unblocs possible
        ''' </summary>
        ''' <remarks></remarks>
        unblockPinIsBlocked = &H2

        ''' <summary>
        ''' Wrong name
        ''' </summary>
        ''' <remarks></remarks>
        unblockUnknownUserId = &H3

        unblockError = &H4

    End Enum

    ''' <summary>
    ''' Selects which transaction update operations are supported
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum SeUpdateVariants

        ''' <summary>
        ''' Update commands work as usual. Logging and signature creation are performed.
        ''' </summary>
        ''' <remarks></remarks>
        signedUpdate = &H0

        ''' <summary>
        ''' Update commands work in unsigned mode. No actual data is logged and no signature is created.
        ''' </summary>
        ''' <remarks></remarks>
        unsignedUpdate = &H1

        ''' <summary>
        ''' Update commands work as usual. Logging and signature creation are performed. Additionally, a call to 
        ''' se_updateTransaction generates a new revision number.
        ''' </summary>
        ''' <remarks></remarks>
        signedAndUnsignedUpdate = &H2

    End Enum

    ''' <summary>
    ''' Filled by ExportSerialNumbersAsList; each flag is True when its one-octet field is
    ''' nonzero.
    ''' </summary>
    Public Structure SerialNumberRecord
        Public serialNumberKey As Byte()
        Public transactionLog As Boolean
        Public sytemLog As Boolean
        Public auditLog As Boolean

    End Structure

    ''' <summary>
    ''' Managed copy returned to callers; all fields are zero or empty arrays when ReturnCode
    ''' reports an error.
    ''' </summary>
    Public Structure StartTransactionResult
        Public logTime As UInt64
        Public serialNumber As Byte()
        Public signatureCounter As UInt32
        Public signatureValue As Byte()
        Public transactionNumber As UInt32

    End Structure

    ''' <summary>
    ''' Same layout rule as FinishTransactionSubResult, with transactionNumber as the last
    ''' field.
    ''' </summary>
    Private Structure StartTransactionSubResult
        Public logTime As UInt64
        Public serialNumber As IntPtr
        Public serialNumberLength As Integer
        Public signatureCounter As UInt32
        Public signatureValue As IntPtr
        Public signatureValueLength As Integer
        Public transactionNumber As UInt32

    End Structure

    ''' <summary>
    ''' time holds the tar modification time field in seconds since 1970-01-01T00:00:00Z, and
    ''' value holds the entry content.
    ''' </summary>
    Public Structure TarFile
        Public name As String
        Public time As Long
        Public value As Byte()

    End Structure

    Public Structure UpdateTransactionResult
        Public logTime As UInt64
        Public serialNumber As Byte()
        Public signatureCounter As UInt32
        Public signatureValue As Byte()

    End Structure

    ''' <summary>
    ''' Same layout rule as FinishTransactionSubResult.
    ''' </summary>
    Private Structure UpdateTransactionSubResult
        Public logTime As UInt64
        Public serialNumber As IntPtr
        Public serialNumberLength As Integer
        Public signatureCounter As UInt32
        Public signatureValue As IntPtr
        Public signatureValueLength As Integer

    End Structure

#End Region

#Region "Property declarations"

#Region "Privates"

    ''' <summary>
    ''' 0 means not yet fetched. GetTimeSyncInterval fetches it on demand and keeps the first
    ''' nonzero value for the life of this instance.
    ''' </summary>
    Private Property TimeSyncInterval As UInt32
    ''' <summary>
    ''' Long.MinValue means no successful synchronisation since the last Open, OpenDirect or
    ''' Close. Adding an interval of at most 4294967295 to it cannot overflow and stays far
    ''' below the current time, so the next UpdateTimeIfRequired always synchronises.
    ''' </summary>
    Private Property LastSyncTime As Long
    ''' <summary>
    ''' PinList is a structure, so every access through this property works on a copy. SetPin
    ''' and Clear still take effect because all copies share the same cache list. A change to
    ''' pinLength made through the property would be lost.
    ''' </summary>
    Private Property PinCache As PinList

#End Region

#Region "Public"

    ''' <summary>
    ''' Property containing the value of the local variable autoClose. If True, the constructor 
    ''' has opened the TSE successfully and Close() must be called upon deletion.
    ''' </summary>
    ''' <value>Boolean value "autoClose"</value>
    ''' <returns>Value of private variable "autoClose"</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property AutoClose As Boolean

    ''' <summary>
    ''' Property containing the value of the private variable returnCode (Stores status information of 
    ''' last executed command)
    ''' </summary>
    ''' <value>SeReturnCode containing the success status of the last command</value>
    ''' <returns>Value of private variable "returnCode"</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ReturnCode As SeReturnCode

    ''' <summary>
    ''' The DoS device name of the most recently opened TSE.
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property OpenDrive As String

    ''' <summary>
    ''' Retrieves an array of all currently opened DoS device pathes.
    ''' </summary>
    ''' <value>Array containing all currently opened DoS device pathes</value>
    ''' <returns>Array of opened DoS device pathes</returns>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property OpenDrives As String() = {}

    ''' <summary>
    ''' Property indicating if an error has occured for the most recent SE-operation
    ''' </summary>
    ''' <value>True if an error has occured, false else</value>
    ''' <returns>True if an error has occured, false else</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property SeError As Boolean
        Get

            ' This reflects only the most recent call. Each public method overwrites
            ' ReturnCode, so read it right after the call of interest.
            Return SeReturnCode.ExecutionOk <> _ReturnCode

        End Get

    End Property

#End Region

#End Region

#Region "Methods"

#Region "Constructors"

    ''' <summary>
    ''' Constructor opening the TSE at the given device path. If no device path is provided, the
    ''' first valid drive is opened. Close() must still be executed manually.
    ''' </summary>
    ''' <param name="devicePath">String containing the DoS device path of the TSE</param>
    ''' <param name="timeout">Timeout for opening the device</param>
    ''' <remarks></remarks>
    Public Sub New(Optional devicePath As String = Nothing, Optional timeout As Integer = 10000)

        ' 0 forces the first GetTimeSyncInterval to query the device.
        TimeSyncInterval = 0UI
        LastSyncTime = Long.MinValue
        ' Cached PINs must be 8 bytes long; PinList.SetPin checks the same number.
        PinCache = New PinList(8)
        _AutoClose = False
        _ReturnCode = SeReturnCode.ExecutionOk
        _OpenDrive = ""

        ' Check input parameters

        If Nothing Is devicePath Then

            ' With no path given, the first TSE volume not yet opened in this process is
            ' taken.
            Dim validDrives As String() = GetValidDrives()
            If 0 < validDrives.Length Then

                ' Take first valid device

                devicePath = validDrives(0)

            Else

                ' A null reference was provided and no device is connected

                _ReturnCode = SeReturnCode.ErrorMissingParameter
                ' No native call has been made at this point. ReturnCode is
                ' ErrorMissingParameter and AutoClose stays False.
                Return

            End If
        End If

        ' Open device and store autoClose to indicate later an auto-close when session is lost

        OpenDirect(devicePath, timeout)
        ' AutoClose is True only after a successful open.
        _AutoClose = Not SeError

    End Sub

#End Region

#Region "Private Add / Remove OpenDrive"

    ''' <summary>
    ''' Drive names are stored with a trailing backslash to match DriveInfo.Name as used by
    ''' GetValidDrives, so "E:" becomes "E:\". An empty string stays empty.
    ''' </summary>
    Private Sub AppendOpenDrive(drive As String)

        ' Add backslash if not provided (i.e. if not last character)

        If (0 < drive.Length) AndAlso
            ("\" <> drive.Substring(drive.Length - 1)) Then

            drive += "\"

        End If

        ' Note the most recently opened DoS deivce name

        _OpenDrive = drive

        ' Make sure we have our DoS device name array updated

        If Not OpenDrives.Contains(OpenDrive, StringComparer.InvariantCultureIgnoreCase) Then

            ' OpenDrives is shared by all instances in the process. The case-insensitive check
            ' keeps "e:\" and "E:\" as one entry.
            ReDim Preserve _OpenDrives(OpenDrives.Length)
            OpenDrives(OpenDrives.Length - 1) = OpenDrive

        End If
    End Sub

    ''' <summary>
    ''' Close calls this whatever se_close returned. The entry is swapped with the last one and
    ''' the array shrunk, so order is not kept: removing A from {A, B, C} leaves {C, B}. With
    ''' one element, the new bound -1 leaves an empty array. An empty OpenDrive matches nothing.
    ''' </summary>
    Private Sub RemoveOpenDrive()

        ' Remove open driver from list

        For i As Integer = 0 To OpenDrives.Length - 1
            If OpenDrives(i).Equals(OpenDrive) Then

                OpenDrives(i) = OpenDrives.Last

                ReDim Preserve _OpenDrives(OpenDrives.Length - 2)

                Exit For

            End If
        Next ' i

        ' Finally invalidate the last opened DoS device name

        _OpenDrive = ""

    End Sub

#End Region

#Region "Functions & Subroutines"

#Region "'Static' library wrapper functions"

    ''' <summary>
    ''' Tests if a certain volume contains a valid TSE-IO file
    ''' </summary>
    ''' <param name="drive">The drive to be tested</param>
    ''' <returns>True if the volume contains a valid TSE-IO file, false else</returns>
    ''' <remarks></remarks>
    Public Shared Function IsDriveValid(drive As DriveInfo) As Boolean

        With drive

            ' DriveInfo.Name already ends with a backslash, as in "E:\", so this is the full
            ' path of the marker file.
            Dim tseIO As String = .Name & "TSE-IO.bin"

            ' Only ready, removable volumes holding the file qualify. Because IsReady is
            ' tested first, no file probe is made on a drive that is not ready.
            If (.IsReady) AndAlso
                    (DriveType.Removable = .DriveType) AndAlso
                    File.Exists(tseIO) Then

                ' A read-only file, or a directory of that name, does not qualify.
                Dim attributes As FileAttributes = File.GetAttributes(tseIO)

                ' TSE-IO-File must not be readonly nor a directory

                If (FileAttributes.[ReadOnly] <> (attributes And FileAttributes.[ReadOnly])) AndAlso
                    (FileAttributes.[Directory] <> (attributes And FileAttributes.[Directory])) Then

                    ' Volume "drive" contains a valid TSE-IO file, take it

                    Return True

                End If
            End If
        End With

        Return False

    End Function

    ''' <summary>
    ''' Tests if a certain volume contains a valid TSE-IO file
    ''' </summary>
    ''' <param name="driveName">The name of the drive to be tested</param>
    ''' <returns>True if the volume contains a valid TSE-IO file, false else</returns>
    ''' <remarks></remarks>
    Public Shared Function IsDriveValid(driveName As String) As Boolean

        ' DriveInfo accepts a drive letter or a root path and throws ArgumentException for
        ' names it cannot map to a drive.
        Return IsDriveValid(New DriveInfo(driveName))

    End Function

    ''' <summary>
    ''' Get the names of all currently attached TSE-IO volumes
    ''' </summary>
    ''' <returns>An array of the names of all currently connected TSE-IO volumes</returns>
    ''' <remarks></remarks>
    Public Shared Function GetValidDrives() As String()

        Dim resultDrives As String() = {}

        ' Fill resulting array by querying all connected volumes if they
        ' contain a valid TSE-IO file

        For Each drive As DriveInfo In DriveInfo.GetDrives()
            ' Drives already opened by any instance in this process are skipped, so each new
            ' instance picks the next free device.
            If IsDriveValid(drive) AndAlso
                Not OpenDrives.Contains(drive.Name, StringComparer.InvariantCultureIgnoreCase) Then

                ' The array grows by one per match, and its order follows
                ' DriveInfo.GetDrives().
                ReDim Preserve resultDrives(resultDrives.Length)
                resultDrives(resultDrives.Length - 1) = drive.Name

            End If ' drive contains TSE-IO.bin file
        Next ' drive

        Return resultDrives

    End Function

    ''' <summary>
    ''' Utility routine to return current time as unixtime
    ''' </summary>
    ''' <returns>Returns the current time in UTC as unixtime (number of seconds since 1970-01-01T00:00:00Z)</returns>
    ''' <remarks></remarks>
    Public Shared Function GetCurrentUnixtime() As Long

        ' UtcNow minus an epoch of unspecified kind gives seconds since 1970-01-01T00:00:00Z.
        ' CLng rounds to the nearest whole second with ties to even, so 1.5 s and 2.5 s both
        ' give 2.
        Return CLng((DateTime.UtcNow - New DateTime(1970, 1, 1, 0, 0, 0, 0)).TotalSeconds)

    End Function

    ''' <summary>
    ''' Utility routine to convert unixTime to Generalized Time string
    ''' </summary>
    ''' <param name="unixTime">UTC unix time (number of seconds since 1970-01-01T00:00:00Z)</param>
    ''' <returns>representation of unixTime as Generalized Time string</returns>
    ''' <remarks></remarks>
    Public Shared Function UnixtimeToGeneralizedTimeString(unixTime As Double) As String

        ' The result is treated as UTC even though its Kind is Unspecified. Fractional seconds
        ' are kept to the millisecond.
        Dim utcTime As DateTime = New DateTime(1970, 1, 1, 0, 0, 0, 0).AddSeconds(unixTime)

        ' Example: 0 gives "1970-01-01T00:00:00.000Z", and 1.25 gives
        ' "1970-01-01T00:00:01.250Z".
        Return String.Format(String.Format("{0:s}.{1:D3}Z", utcTime, utcTime.Millisecond))

    End Function

    ''' <summary>
    ''' Internal utility routine to convert unixTime to local time string (as ISO8601 time code)
    ''' </summary>
    ''' <param name="unixTime">UTC unix time (number of seconds since 1970-01-01T00:00:00Z)</param>
    ''' <returns>local ISO8601 time string</returns>
    ''' <remarks></remarks>
    Public Shared Function UnixtimeToLocalTimeString(unixTime As Long) As String

        Dim utcTime As DateTime

        utcTime = New DateTime(1970, 1, 1, 0, 0, 0, 0)
        utcTime = utcTime.AddSeconds(unixTime)
        ' ToLocalTime treats an Unspecified value as UTC, which this conversion relies on.
        ' Example: 0 in a zone at UTC+1 without daylight saving gives "1970-01-01T01:00:00".
        utcTime = utcTime.ToLocalTime()

        Return utcTime.ToString("s")

    End Function

    ''' <summary>
    ''' Internal utility routine to convert unixTime to printable local time string
    ''' </summary>
    ''' <param name="unixTime">UTC unix time (number of seconds since 1970-01-01T00:00:00Z)</param>
    ''' <returns>printable string</returns>
    ''' <remarks></remarks>
    Public Shared Function UnixtimeToPrintableTimeString(unixTime As Long) As String

        Dim utcTime As DateTime

        utcTime = New DateTime(1970, 1, 1, 0, 0, 0, 0)
        utcTime = utcTime.AddSeconds(unixTime)
        utcTime = utcTime.ToLocalTime()

        ' "G" follows the current culture, so the text differs between machines. Format 19 of
        ' TimeStringToUnixtime uses the same short date and long time patterns.
        Return utcTime.ToString("G")

    End Function

    ''' <summary>
    ''' Utility routine to convert human readable time or date string to unix time
    ''' The following date and time string patterns are directly covered:
    ''' - Generalized time (RFC 5280, 4.1.2.5.2), e.g. 2022-12-01T00:00:00.000Z (ISO 8601)
    ''' - Local time (ISO 8601, cf. $UnixtimeToLocalTimeString()), e.g. 2022-12-01T00:00:00
    ''' </summary>
    ''' <param name="timeString">Human readable time string</param>
    ''' <returns>Unix time of the parsed string, or of DateTime.MinValue when parsing failed</returns>
    ''' <remarks></remarks>
    Public Shared Function TimeStringToUnixtime(timeString As String) As Long

        Dim dt As DateTime

        ' Upper bounds 17 and 19 give 18 and 20 patterns.
        Dim generalizedTimeFormats(17) As String
        Dim localTimeFormats(19) As String

        ' T and Z are literal characters in these patterns, so a generalized time string must
        ' end in Z.
        generalizedTimeFormats(0) = "yyyy-MM-ddTHH:mmZ"
        generalizedTimeFormats(1) = "yyyy-MM-ddTHH:mm:ssZ"
        generalizedTimeFormats(2) = "yyyy-MM-ddTHH:mm:ss.fZ"
        generalizedTimeFormats(3) = "yyyy-MM-ddTHH:mm:ss.ffZ"
        generalizedTimeFormats(4) = "yyyy-MM-ddTHH:mm:ss.fffZ"
        generalizedTimeFormats(5) = "yyyy-MM-ddTHH:mm:ss.ffffZ"
        generalizedTimeFormats(6) = "yyyy-MM-ddTHH:mm:ss.fffffZ"
        generalizedTimeFormats(7) = "yyyy-MM-ddTHH:mm:ss.ffffffZ"
        generalizedTimeFormats(8) = "yyyy-MM-ddTHH:mm:ss.fffffffZ"
        ' Two-digit years go through the calendar's two-digit-year window, so
        ' "22-12-01T00:00Z" reads as 2022.
        generalizedTimeFormats(9) = "yy-MM-ddTHH:mmZ"
        generalizedTimeFormats(10) = "yy-MM-ddTHH:mm:ssZ"
        generalizedTimeFormats(11) = "yy-MM-ddTHH:mm:ss.fZ"
        generalizedTimeFormats(12) = "yy-MM-ddTHH:mm:ss.ffZ"
        generalizedTimeFormats(13) = "yy-MM-ddTHH:mm:ss.fffZ"
        generalizedTimeFormats(14) = "yy-MM-ddTHH:mm:ss.ffffZ"
        generalizedTimeFormats(15) = "yy-MM-ddTHH:mm:ss.fffffZ"
        generalizedTimeFormats(16) = "yy-MM-ddTHH:mm:ss.ffffffZ"
        generalizedTimeFormats(17) = "yy-MM-ddTHH:mm:ss.fffffffZ"

        localTimeFormats(0) = "yyyy-MM-ddTHH:mm"
        localTimeFormats(1) = "yyyy-MM-ddTHH:mm:ss"
        localTimeFormats(2) = "yyyy-MM-ddTHH:mm:ss.f"
        localTimeFormats(3) = "yyyy-MM-ddTHH:mm:ss.ff"
        localTimeFormats(4) = "yyyy-MM-ddTHH:mm:ss.fff"
        localTimeFormats(5) = "yyyy-MM-ddTHH:mm:ss.ffff"
        localTimeFormats(6) = "yyyy-MM-ddTHH:mm:ss.fffff"
        localTimeFormats(7) = "yyyy-MM-ddTHH:mm:ss.ffffff"
        localTimeFormats(8) = "yyyy-MM-ddTHH:mm:ss.fffffff"
        localTimeFormats(9) = "yy-MM-ddTHH:mm"
        localTimeFormats(10) = "yy-MM-ddTHH:mm:ss"
        localTimeFormats(11) = "yy-MM-ddTHH:mm:ss.f"
        localTimeFormats(12) = "yy-MM-ddTHH:mm:ss.ff"
        localTimeFormats(13) = "yy-MM-ddTHH:mm:ss.fff"
        localTimeFormats(14) = "yy-MM-ddTHH:mm:ss.ffff"
        localTimeFormats(15) = "yy-MM-ddTHH:mm:ss.fffff"
        localTimeFormats(16) = "yy-MM-ddTHH:mm:ss.ffffff"
        localTimeFormats(17) = "yy-MM-ddTHH:mm:ss.fffffff"
        ' Formats 18 and 19 take their patterns from the current culture but are parsed with
        ' the invariant culture's separators and designators.
        localTimeFormats(18) = String.Format("{0} {1}",
                                            DateTimeFormatInfo.CurrentInfo.ShortDatePattern,
                                            DateTimeFormatInfo.CurrentInfo.ShortTimePattern)
        localTimeFormats(19) = String.Format("{0} {1}",
                                            DateTimeFormatInfo.CurrentInfo.ShortDatePattern,
                                            DateTimeFormatInfo.CurrentInfo.LongTimePattern)

        ' AssumeUniversal without AdjustToUniversal yields local time, so the ToUniversalTime
        ' below is needed for both lists. Strings ending in Z can match only the first list.
        If Not DateTime.TryParseExact(timeString,
                                        generalizedTimeFormats, CultureInfo.InvariantCulture,
                                        DateTimeStyles.AssumeUniversal,
                                        dt) _
            AndAlso Not DateTime.TryParseExact(timeString,
                                        localTimeFormats, CultureInfo.InvariantCulture,
                                        DateTimeStyles.AssumeLocal,
                                        dt) Then

            ' Any string that matches no pattern, including Nothing, ends here instead of
            ' throwing. DateTime.MinValue then gives about -62135596800, higher by the local
            ' offset in zones west of UTC.
            dt = DateTime.MinValue

        End If

        ' Seconds are rounded by CLng, as in GetCurrentUnixtime.
        Return CLng((dt.ToUniversalTime() - New DateTime(1970, 1, 1, 0, 0, 0, 0)).TotalSeconds)

    End Function

    Public Shared Function BytesToHex(bytes As Byte(), Optional uppercase As Boolean = False,
                                      Optional Delimiter As String = "") As String

        ' BitConverter gives uppercase pairs joined by "-", so {0x0A, 0xFF} is "0A-FF". By
        ' default this returns "0aff", and with ":" as the delimiter "0a:ff". An empty array
        ' gives "".
        Dim hex As String = BitConverter.ToString(bytes)
        If Not uppercase Then
            hex = hex.ToLower()
        End If
        Return hex.Replace("-", Delimiter)

    End Function

    Public Shared Function HexToBytes(hex As String) As Byte()

        Dim bytes As Byte(), i As Integer

        ' Every non-hex character is dropped, so "0a:ff" and "0A FF" both parse. In "0x1F" the
        ' x is dropped and the 0 kept, giving {0x00, 0x1F}.
        hex = Regex.Replace(hex, "[^A-Fa-f0-9]", "")

        If 1 = hex.Length Mod 2 Then

            ' An odd digit count gets a leading zero, so "abc" becomes {0x0A, 0xBC}.
            hex = "0" & hex

        End If

        ' For an empty string, the upper bound -1 gives an empty array.
        ReDim bytes(hex.Length \ 2 - 1)

        For i = 0 To bytes.Length - 1

            bytes(i) = Convert.ToByte(hex.Substring(i * 2, 2), 16)

        Next

        Return bytes

    End Function

    ''' <summary>
    ''' Utility routine to convert a tar byte array to a list of TarFile structures
    ''' </summary>
    ''' <param name="tarArchive">Byte array in tar archive format</param>
    ''' <returns>TarFile list representing the archived files</returns>
    ''' <remarks></remarks>
    Public Shared Function Untar(tarArchive As Byte()) As List(Of TarFile)

        Dim tarFiles As New List(Of TarFile)()
        Dim tarEntry As TarFile
        Dim len As Integer
        Dim ofs As Integer = 0
        ' Reading stops once no more than two 512-byte blocks remain from ofs, since a tar
        ' archive ends with two zero blocks. Arrays of 1024 bytes or less, including the empty
        ' array returned on export errors, give an empty list. Example: a 2048-byte archive
        ' with one 100-byte file is read at 0, moves to 1024, and stops because 1024 + 1024 is
        ' not less than 2048.
        While (ofs + 512 * 2) < tarArchive.Length  ' TAR archive has to have at least 2 empty blocks

            ' A zero block ends the archive; writers often pad with more than two of them.
            If tarArchive(ofs) = 0 Then Exit While
            ' The size field is 12 bytes of octal ASCII at header offset 124. NUL padding is
            ' trimmed before parsing with base 8, so "00000000144" followed by NUL gives 100.
            len = Convert.ToInt32(Encoding.ASCII.GetString(tarArchive, ofs + 124, 12).Trim(New Char() {Chr(0)}), 8)
            ' An entry whose content runs past the end of the array stops parsing. Entries
            ' read so far are still returned.
            If (ofs + 512 + len) > tarArchive.Length Then

                ' Last element is not completely contained in archive

                Exit While

            End If
            ' Only the 100-byte name field at header offset 0 is used, with NUL padding
            ' trimmed.
            tarEntry.name = Encoding.ASCII.GetString(tarArchive, ofs + 0, 100).Trim(New Char() {Chr(0)})
            ' The modification time is 12 bytes of octal ASCII at header offset 136, counting
            ' seconds since 1970-01-01T00:00:00Z.
            tarEntry.time = Convert.ToInt64(Encoding.ASCII.GetString(tarArchive, ofs + 136, 12).Trim(New Char() {Chr(0)}), 8)
            tarEntry.value = New Byte(len - 1) {}
            ' Each entry gets a fresh array. tarEntry is reused, but Add stores a copy of the
            ' structure, so entries share no buffers.
            Array.Copy(tarArchive, ofs + 512, tarEntry.value, 0, len)
            tarFiles.Add(tarEntry)
            ' Skip the header block plus the content rounded up to whole 512-byte blocks.
            ' Lengths 0, 100, 512 and 513 advance 512, 1024, 1024 and 1536 bytes.
            ofs += 512 * (1 + (len + 512 - 1) \ 512)

        End While

        Return tarFiles

    End Function

    ''' <summary>
    ''' Utility routine to convert a DER encoded object into an ASN structure
    ''' </summary>
    ''' <param name="octets">Byte array which shall be analyzed</param>
    ''' <param name="offset">Offset in octets</param>
    ''' <returns>Resulting ASN.1 structure. In case the structure is primitive, value denotes a byte array. 
    ''' In case the structure is constructed, value denotes a list of ASN.1 structures.</returns>
    ''' <remarks></remarks>
    Public Shared Function DecodeAsn(octets As Byte(), Optional ByRef offset As Integer = 0,
                                     Optional ByRef length As Integer = Integer.MaxValue) As AsnStruct

        Dim old As Integer
        Dim hdr As New AsnHeader()
        Dim asn As New AsnStruct()

        ' The default length of Integer.MaxValue means up to the end of the array. Larger
        ' values are cut to what remains after offset.
        If length > octets.Length - offset Then

            length = octets.Length - offset

        End If

        ' offset and length are ByRef, and Fill moves them past this element on success, so
        ' the caller's position moves too. This is what lets the recursive call below step
        ' through the children one by one.
        If hdr.Fill(octets, offset, length) Then

            asn.[class] = hdr.[class]
            asn.form = hdr.form
            asn.tag = hdr.tag

            ' Children are decoded inside the content range hdr.offset/hdr.length. Each
            ' recursive call advances hdr.offset and shrinks hdr.length until nothing is left.
            If asn.IsConstructed() Then

                asn.value = New List(Of AsnStruct)()

                While 0 < hdr.length

                    old = hdr.offset
                    CType(asn.value, List(Of AsnStruct)).Add(DecodeAsn(octets, hdr.offset, hdr.length))

                    ' A child that cannot be decoded leaves hdr.offset unchanged, and without
                    ' this check the loop would never end. Instead the whole constructed
                    ' element becomes an empty EOC and children already decoded are dropped.
                    ' The caller's offset still points past this element, because the outer
                    ' Fill already advanced it.
                    If hdr.offset <= old Then

                        asn.[class] = AsnClass.ClassUniversal
                        asn.form = AsnForm.FormPrimitive
                        asn.tag = AsnUniversalTag.TagEOC
                        asn.value = New Byte(-1) {}
                        Exit While

                    End If
                End While
            Else ' IsConstructed() 

                ' Primitive content is copied out, so the result shares no memory with octets.
                ' A zero length gives an empty array.
                asn.value = New Byte(hdr.length - 1) {}
                Array.Copy(octets, hdr.offset, CType(asn.value, Byte()), 0, hdr.length)

            End If ' IsConstructed()
        Else
            ' A failed header leaves class, form and tag at 0, which reads as a primitive
            ' universal EOC with an empty value, so callers looking for a sequence find no
            ' match. An empty input array ends up here.
            asn.value = New Byte(-1) {}
        End If
        Return asn

    End Function

#End Region

#Region "Private delegates"

#Region "Pointer to primitive type functions"

    Private Shared Function PtrToUIntegerArray(srcPtr As IntPtr, srcLen As Integer, Optional srcOfs As Integer = 0) As UInt32()

        Dim retVal As SUInteger

        ' The second assignment overwrites the same slot, so i32 and u32 both refer to the
        ' UInt32 array. Marshal.Copy has no UInt32() overload, so it fills that array through
        ' the Integer() view. Bit patterns are kept: native 0xFFFFFFFF reads as 4294967295.
        retVal.i32 = New Integer(srcLen - 1) {}
        retVal.u32 = New UInt32(srcLen - 1) {}

        If 0 < srcLen Then
            ' The third argument is the start index in the destination array, not an offset
            ' into the native buffer. All callers in this class pass 0.
            Marshal.Copy(srcPtr, retVal.i32, srcOfs, srcLen)
        End If

        Return retVal.u32

    End Function

    Private Shared Function PtrToUIntegerArrayAndFree(srcPtr As IntPtr, srcLength As Integer, Optional srcOffset As Integer = 0) As UInt32()

        Dim ret As UInt32() = PtrToUIntegerArray(srcPtr, srcLength, srcOffset)

        Free(srcPtr)

        Return ret

    End Function

    Private Shared Function PtrToByteArray(srcPtr As IntPtr, srcLength As Integer, Optional srcOffset As Integer = 0) As Byte()

        Dim ret As Byte() = New Byte(srcLength - 1) {}

        If 0 < srcLength Then
            ' As with PtrToUIntegerArray, srcOffset is the start index in the destination
            ' array. All callers in this class pass 0.
            Marshal.Copy(srcPtr, ret, srcOffset, srcLength)
        End If

        Return ret

    End Function

    Private Shared Function PtrToByteArrayAndFree(srcPtr As IntPtr, srcLength As Integer, Optional srcOffset As Integer = 0) As Byte()

        Dim ret As Byte() = PtrToByteArray(srcPtr, srcLength, srcOffset)

        Free(srcPtr)

        Return ret

    End Function

#End Region

#Region "Pointer to string functions"

    Private Shared Function PtrToStringAnsiAndFree(srcPtr As IntPtr, srcLength As Integer) As String

        Dim ret As String = Marshal.PtrToStringAnsi(srcPtr, srcLength)

        Free(srcPtr)

        Return ret

    End Function

#End Region

#End Region

#Region "Public delegates"

    ''' <summary>
    ''' Returns a string defining the API version
    ''' </summary>
    ''' <returns>String containing API version information</returns>
    ''' <remarks></remarks>
    Public Shared Function GetApiVersionString() As String

        Return Marshal.PtrToStringAnsi(GetApiVersionStringSub())

    End Function

    ''' <summary>
    ''' Returns the API version information (as defined in SE-API-Prefs.h)
    ''' </summary>
    ''' <returns>Byte array containing the API version details</returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function GetApiVersion() As Byte()

        Dim len As Integer

        ' VB evaluates arguments left to right, so GetApiVersionSub has already filled len
        ' when len is passed as the length.
        Return PtrToByteArray(GetApiVersionSub(len), len, 0)

    End Function

    ''' <summary>
    ''' Returns a string defining the implementation version of the vendor library itself
    ''' </summary>
    ''' <returns>String containing software version information</returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function GetImplementationVersionString() As String

        Return Marshal.PtrToStringAnsi(GetImplementationVersionStringSub())

    End Function

    ''' <summary>
    ''' Returns the implementation version of the vendor library itself. The data content is defined
    ''' by the manufacturer of the TSE/SMAERS and can contain any arbitrary information
    ''' </summary>
    ''' <returns>Byte array containing software version information</returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function GetImplementationVersion() As Byte()

        Dim len As Integer

        ' Same order of evaluation as in GetApiVersion: len is set by the first argument
        ' before it is read.
        Return PtrToByteArray(GetImplementationVersionSub(len), len, 0)

    End Function

    ''' <summary>
    ''' Internal function returning the endpoint ID of the TSE
    ''' </summary>
    ''' <returns>Byte array containing the TSE's endpoint id</returns>
    ''' <remarks>_ReturnCode variable will be filled with return code of function</remarks>
    Public Function GetUniqueId() As Byte()

        Dim idLen As Integer, idPtr As IntPtr

        idPtr = GetUniqueIdSub(idLen)
        ' se_getUniqueId reports no status, so ReturnCode is reset to success. The buffer is
        ' copied and not passed to se_free.
        Me._ReturnCode = SeReturnCode.ExecutionOk

        Return PtrToByteArray(idPtr, idLen, 0)

    End Function

    ''' <summary>
    ''' Returns the certification ID of the TSE hardware
    ''' </summary>
    ''' <returns>String containing the hardware's certification ID</returns>
    ''' <remarks>_ReturnCode variable will be filled with return code of function</remarks>
    Public Function GetCertificationId() As String

        Dim adrOfStrPtr As IntPtr, idLen As Integer

        _ReturnCode = GetCertificationIdSub(adrOfStrPtr, idLen)
        If SeError Then

            ' On error no pointer is read, so nothing is freed.
            Return String.Empty

        End If

        ' The length is explicit, so the ID need not be NUL-terminated.
        Return PtrToStringAnsiAndFree(adrOfStrPtr, idLen)

    End Function

    ''' <summary>
    ''' Returns the ID of the firmware image currently running is returned
    ''' </summary>
    ''' <returns>String containing the firmware image's ID</returns>
    ''' <remarks>_ReturnCode variable will be filled with return code of function</remarks>
    Public Function GetFirmwareId() As String

        Dim strIntPtr As IntPtr

        strIntPtr = GetFirmwareIdSub()
        ' No status is reported, and a null pointer gives an empty string.
        Me._ReturnCode = SeReturnCode.ExecutionOk

        If IntPtr.Zero = strIntPtr Then

            ' Return an empty string

            Return String.Empty

        Else

            Return Marshal.PtrToStringAnsi(strIntPtr)

        End If

    End Function

    ''' <summary>
    ''' Returns the TSE's lifecycle state (as out of the values defined in SeLCS)
    ''' </summary>
    ''' <returns>TSE' lifecycle state</returns>
    ''' <remarks>_ReturnCode variable will be filled with return code of function</remarks>
    Public Function GetLifeCycleState() As SeLCS

        Dim ret As SeLCS

        _ReturnCode = GetLifeCycleStateSub(ret)

        If SeError Then

            ' Failure gives lcsUnknown, the same as a device that cannot report its state;
            ' ReturnCode tells them apart.
            Return SeLCS.lcsUnknown

        Else

            Return ret

        End If
    End Function

    ''' <summary>
    ''' Function for opening a file based TSE.
    ''' </summary>
    ''' <param name="configFileName">String containing the config file name</param>
    ''' <remarks>_ReturnCode variable will be filled with return code of function</remarks>
    Public Sub Open(Optional configFileName As String = Nothing)

        ' Check input parameters

        If Nothing Is configFileName Then

            ' Nothing becomes an empty name with length 0. This open records nothing in
            ' OpenDrive or OpenDrives.
            configFileName = ""

        End If

        ' Reset the time of the last time synchronization

        LastSyncTime = Long.MinValue

        ' Wrap internal open to open the file

        _ReturnCode = OpenSub(configFileName, configFileName.Length)

    End Sub

    ''' <summary>
    ''' Function for opening a memory mapped TSE
    ''' </summary>
    ''' <param name="devicePath">String containing the DoS path of the memory association</param>
    ''' <remarks>_ReturnCode variable will be filled with return code of function</remarks>
    Public Sub OpenDirect(devicePath As String, timeout As Integer)

        ' Reset the time of the last time synchronization

        LastSyncTime = Long.MinValue

        ' Call internal open and store devicePath's handle on success

        _ReturnCode = OpenDirectSub(devicePath, timeout)
        ' Only a successful open is recorded, so a failed open never blocks the drive for
        ' other instances.
        If Not SeError Then AppendOpenDrive(devicePath)

    End Sub

    ''' <summary>
    ''' Releases the session to the TSE. This means the memory toward the TSE will be freed.
    ''' </summary>
    ''' <remarks>_ReturnCode variable will be filled with return code of function</remarks>
    Public Sub Close()

        ' Reset the time of the last time synchronization

        LastSyncTime = Long.MinValue

        ' If this close is requested, disable autoClose since the device is closed

        _AutoClose = False

        ' Wrap internal close
        _ReturnCode = CloseSub()

        ' Finally remove the DoS devie from the Open DoS device array

        RemoveOpenDrive()

    End Sub

    ''' <summary>
    ''' Returns the current status of the PIN states of the user IDs as defined in se-api-c.h as
    ''' SE_PIN_STATE_*_TRANSPORT_STATE (Each flag set = In transport state) or stateInitialized if failed.
    ''' </summary>
    ''' <returns>Flags containing the PIN state of each user ID</returns>
    ''' <remarks>_ReturnCode variable will be filled with return code of function</remarks>
    Public Function GetPinStatus() As SePinStateFlags

        Dim ret As SePinStateFlags

        _ReturnCode = GetPinStatusSub(ret)

        If SeError Then

            ' Failure gives stateInitialized, which equals no transport flag set, so check
            ' ReturnCode before relying on it.
            Return SePinStateFlags.stateInitialized

        Else

            Return ret

        End If

    End Function

    ''' <summary>
    ''' Initializes the PIN and PUK values to the given inputs and sets the life cycle state of the TSE
    ''' to initialized.
    ''' </summary>
    ''' <param name="adminPin">Byte array of the admin PIN</param>
    ''' <param name="adminPuk">Byte array of the admin PUK</param>
    ''' <param name="timeAdminPin">Byte array of the time admin PIN</param>
    ''' <param name="timeAdminPuk">Byte array of the time admin PUK</param>
    ''' <remarks>_ReturnCode variable will be filled with return code of function</remarks>
    Public Sub InitializePinValues(adminPin As Byte(), adminPuk As Byte(),
                                    timeAdminPin As Byte(), timeAdminPuk As Byte())

        ' All four arrays must be non-Nothing, because their Length is read before the native
        ' call.
        _ReturnCode = InitializePinValuesSub(adminPin, adminPin.Length, adminPuk, adminPuk.Length,
            timeAdminPin, timeAdminPin.Length, timeAdminPuk, timeAdminPuk.Length)

    End Sub

    ''' <summary>
    ''' Sets the TSE state to initialized. All data and keys in the TSE is left untouched except for the
    ''' administrator and time administrator PINs which are set to the transport PINs as during
    ''' initialization. In case of reactivation of a deactivated TSE this call is used. Executing this
    ''' command also marks the TSE as activated in the SE-API.
    ''' </summary>
    ''' <param name="description">   String describing the user of this TSE. This value is only set
    '''                             on the first call to se_initialize1 after initial deployment of
    '''                             this TSE in the field. Every further call will not set this value
    '''                             again. If the default value is given, nothing will be changed.</param>
    ''' <remarks>_ReturnCode variable will be filled with return code of function</remarks>
    Public Sub Initialize(Optional description As String = Nothing)

        If Nothing Is description Then

            ' Only Nothing selects se_initialize; an empty string calls se_initialize1 with an
            ' empty description.
            _ReturnCode = InitializeSub()

        Else

            _ReturnCode = InitializeSub(description)

        End If
    End Sub

    ''' <summary>
    ''' Sets the TSE status to deactivated.
    ''' </summary>
    ''' <remarks>_ReturnCode variable will be filled with return code of function</remarks>
    Public Sub DeactivateTSE()

        _ReturnCode = DeactivateTSESub()

    End Sub

    ''' <summary>
    ''' Sets the TSE status to activated in case it was deactivated before.
    ''' </summary>
    ''' <remarks>_ReturnCode variable will be filled with return code of function</remarks>
    Public Sub ActivateTSE()

        _ReturnCode = ActivateTSESub()

    End Sub

    ''' <summary>
    ''' Maps an existing Electronic Record Storage (ERS) for the logging of the process data in a
    ''' transaction to be started by se_startTransaction
    ''' </summary>
    ''' <param name="clientId">String containing the ERS's client ID</param>
    ''' <param name="serialNumberKey">Byte array containing serial number key</param>
    ''' <remarks>_ReturnCode variable will be filled with return code of function</remarks>
    Public Sub MapERStoKey(clientId As String, serialNumberKey As Byte())

        ' clientId and serialNumberKey must not be Nothing, because their Length is read.
        _ReturnCode = MapERStoKeySub(clientId, clientId.Length, serialNumberKey, serialNumberKey.Length)

    End Sub

    ''' <summary>
    ''' Syncronizes the TSE's time. If unixTime is omitted, the current system time will be applied.
    ''' </summary>
    ''' <param name="unixTime">Timestamp (given in UTC) containing the new TSE time</param>
    ''' <remarks>_ReturnCode variable will be filled with return code of function</remarks>
    Public Sub UpdateTime(Optional unixTime As Long = Long.MaxValue)

        ' Long.MaxValue stands for "now", so it cannot be sent as an explicit time.
        If Long.MaxValue = unixTime Then

            ' Fetch current unixTime

            unixTime = GetCurrentUnixtime()

        End If

        _ReturnCode = UpdateTimeSub(unixTime)
        If Not SeError Then

            ' LastSyncTime stores the value that was sent, even an explicit past or future
            ' one. UpdateTimeIfRequired measures the interval from it.
            LastSyncTime = unixTime

        End If

    End Sub

    ''' <summary>
    ''' Synchronizes the TSE's time as time administrator, if the time synchronization interval has
    ''' elapsed since the last synchronization.
    ''' </summary>
    ''' <param name="timeAdminPin">PIN of the time administrator (taken from the PIN cache if omitted)</param>
    ''' <param name="enableAutoPinCache">If True, the PIN is stored in the PIN cache</param>
    ''' <remarks>_ReturnCode variable will be filled with return code of function</remarks>
    Public Sub UpdateTimeIfRequired(Optional timeAdminPin As Byte() = Nothing, Optional enableAutoPinCache As Boolean = False)

        Dim currentTime As Long = GetCurrentUnixtime()
        Dim authResult As AuthenticateUserResult
        Dim savedReturnCode As SeReturnCode

        ' Example: a last sync at 1000 with an interval of 300 skips synchronisation for
        ' current times up to 1299 and synchronises from 1300 on.
        If LastSyncTime + GetTimeSyncInterval() > currentTime Then

            ' No synchronization required, just cache the PIN if requested

            If enableAutoPinCache AndAlso timeAdminPin IsNot Nothing AndAlso PinCache.Length = timeAdminPin.Length Then

                ' On failure AuthenticateUser has already removed any cached TimeAdmin PIN, so
                ' later transactions stop attempting synchronisation.
                authResult = AuthenticateUser("TimeAdmin", timeAdminPin, enableAutoPinCache)
                If Not SeError Then
                    If authResult.authenticationResult = SeAuthenticationResult.authenticationOk Then
                        LogOut("TimeAdmin")
                    Else
                        ' The native call went through but the PIN was refused. This is
                        ' reported as ErrorAuthenticationFailed so that SeError is set.
                        _ReturnCode = SeReturnCode.ErrorAuthenticationFailed
                    End If
                End If

            Else

                _ReturnCode = SeReturnCode.ExecutionOk

            End If

        Else

            ' Synchronize time as time administrator

            authResult = AuthenticateUser("TimeAdmin", timeAdminPin, enableAutoPinCache)
            ' With timeAdminPin Nothing the cached PIN is used. Without a cached one,
            ' AuthenticateUser leaves ErrorMissingParameter and no update is sent.
            If Not SeError Then
                If authResult.authenticationResult = SeAuthenticationResult.authenticationOk Then

                    ' currentTime was read on entry, before authentication. That value is what
                    ' gets sent and, on success, becomes LastSyncTime.
                    UpdateTime(currentTime)
                    ' LogOut overwrites ReturnCode, so the update result is saved first. An
                    ' update error is reported in preference to a logout error, and a logout
                    ' error shows only when the update succeeded.
                    savedReturnCode = _ReturnCode
                    LogOut("TimeAdmin")
                    If SeReturnCode.ExecutionOk <> savedReturnCode Then _ReturnCode = savedReturnCode

                Else

                    _ReturnCode = SeReturnCode.ErrorAuthenticationFailed

                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Disables the secure element
    ''' </summary>
    ''' <remarks>_ReturnCode variable will be filled with return code of function</remarks>
    Public Sub DisableSecureElement()

        ' Synchronisation is attempted only while a TimeAdmin PIN is cached. Its return code
        ' is replaced by that of the disable call below, so a failed synchronisation does not
        ' stop the disable.
        If PinCache.Exists("TimeAdmin") Then
            UpdateTimeIfRequired(Nothing, False)
        Else
            _ReturnCode = SeReturnCode.ExecutionOk
        End If

        _ReturnCode = DisableSecureElementSub()

    End Sub

    ''' <summary>
    ''' Starts a new transaction and by this locks the processing ERS to the current transaction.
    ''' </summary>
    ''' <param name="clientId">Client ID to be logged with message NOTE: Length may not exceed 50 chars</param>
    ''' <param name="processData">Byte array containing the data of the current transaction start event</param>
    ''' <param name="processType">String containing the transaction type</param>
    ''' <param name="additionalData">Byte array containing the additional daat of the current transaction start event</param>
    ''' <returns>Returns the transaction number</returns>
    ''' <remarks>_ReturnCode variable will be filled with return code of function</remarks>
    Public Function StartTransaction(clientId As String, Optional processData As Byte() = Nothing,
                                     Optional processType As String = Nothing,
                                     Optional additionalData As Byte() = Nothing) As StartTransactionResult

        ' Check input variables

        If Nothing Is processData Then
            ' Nothing arguments become empty values so their Length can be passed. clientId
            ' has no default and must not be Nothing.
            processData = {}
        End If

        If Nothing Is processType Then
            processType = ""
        End If

        If Nothing Is additionalData Then
            additionalData = {}
        End If

        ' Create a new result structure

        Dim resultSub As New StartTransactionSubResult()
        Dim result As StartTransactionResult

        ' Check if admin time must be synchronized

        If PinCache.Exists("TimeAdmin") Then
            ' Synchronise with the cached TimeAdmin PIN when the interval has elapsed. Without
            ' a cached PIN, no synchronisation happens here whatever the interval. A failed
            ' synchronisation keeps the transaction from starting, and its error is returned.
            UpdateTimeIfRequired(Nothing, False)
        Else
            _ReturnCode = SeReturnCode.ExecutionOk
        End If

        ' Test if update time has failed and return if so

        If Not SeError Then

            ' All up to date, start transaction and fill result

            _ReturnCode = StartTransactionSub(clientId, clientId.Length, processData, processData.Length,
                                              processType, processType.Length, additionalData, additionalData.Length, resultSub)

        End If

        ' A failed synchronisation and a failed start both land here. The pointers in
        ' resultSub are neither read nor freed on this path, and every field is zero or an
        ' empty array, never Nothing.
        If SeError Then

            ' Ceate reset rsult on error and exit

            result.logTime = 0UL
            result.serialNumber = {}
            result.signatureCounter = 0UI
            result.signatureValue = {}
            result.transactionNumber = 0UI

            Return result

        End If

        ' Copy data and return

        result.logTime = resultSub.logTime
        ' Each buffer the library returned is copied and then released with se_free exactly
        ' once. This happens only on the success path.
        result.serialNumber = PtrToByteArrayAndFree(resultSub.serialNumber, resultSub.serialNumberLength)
        result.signatureCounter = resultSub.signatureCounter
        result.signatureValue = PtrToByteArrayAndFree(resultSub.signatureValue, resultSub.signatureValueLength)
        result.transactionNumber = resultSub.transactionNumber

        Return result

    End Function

    ''' <summary>
    ''' UpdateTransaction updates an existing transaction by the same client as started the transaction
    ''' </summary>
    ''' <param name="clientId">Client ID to be logged with message NOTE: Length may not exceed 50 chars</param>
    ''' <param name="processData">Byte array containing the data of the current transaction update event</param>
    ''' <param name="processType">String containing the transaction type</param>
    ''' <remarks>_ReturnCode variable will be filled with return code of function</remarks>
    Public Function UpdateTransaction(clientId As String, transactionNumber As UInt32, processData As Byte(),
                                      Optional processType As String = Nothing) As UpdateTransactionResult

        ' Check input variables

        If Nothing Is processType Then
            ' Only processType gets a default here. processData must not be Nothing, because
            ' its Length is passed to the native call.
            processType = ""
        End If

        ' Create a new result structure

        Dim resultSub As New UpdateTransactionSubResult()
        Dim result As UpdateTransactionResult

        ' Check if admin time must be synchronized

        If PinCache.Exists("TimeAdmin") Then
            ' Same synchronisation rule as in StartTransaction: a failure here prevents the
            ' update call.
            UpdateTimeIfRequired(Nothing, False)
        Else
            _ReturnCode = SeReturnCode.ExecutionOk
        End If

        ' Test if update time has failed and return if so

        If Not SeError Then

            ' Update transaction and return

            _ReturnCode = UpdateTransactionSub(clientId, clientId.Length, transactionNumber, processData, processData.Length,
                                            processType, processType.Length, resultSub)

        End If

        ' Fill result structure

        If SeError Then

            ' Reset return structure on error and return

            result.logTime = 0UL
            result.serialNumber = {}
            result.signatureCounter = 0UI
            result.signatureValue = {}

            Return result

        End If

        ' Copy data and return

        result.logTime = resultSub.logTime
        result.serialNumber = PtrToByteArrayAndFree(resultSub.serialNumber, resultSub.serialNumberLength)
        result.signatureCounter = resultSub.signatureCounter
        result.signatureValue = PtrToByteArrayAndFree(resultSub.signatureValue, resultSub.signatureValueLength)

        Return result

    End Function

    ''' <summary>
    ''' Ends the transaction.
    ''' </summary>
    ''' <param name="clientId">Client ID to be logged with message NOTE: Length may not exceed 50 chars</param>
    ''' <param name="transactionNumber"></param>
    ''' <param name="processData">Byte array containing the data of the current transaction finish event</param>
    ''' <param name="processType">char* containing the transaction type</param>
    ''' <param name="additionalData">Byte array containing the additional daat of the current transaction start event</param>
    ''' <remarks>_ReturnCode variable will be filled with return code of function</remarks>
    Public Function FinishTransaction(clientId As String, transactionNumber As UInt32, processData As Byte(),
                                      Optional processType As String = Nothing,
                                      Optional additionalData As Byte() = Nothing) As FinishTransactionResult

        ' Check input variables

        If Nothing Is processType Then
            ' Only processType and additionalData get defaults. processData and clientId must
            ' not be Nothing, because their Length is read.
            processType = ""
        End If

        If Nothing Is additionalData Then
            additionalData = {}
        End If

        ' Create a new result structure

        Dim resultSub As New FinishTransactionSubResult()
        Dim result As FinishTransactionResult

        ' Check if admin time must be synchronized

        If PinCache.Exists("TimeAdmin") Then
            ' Same synchronisation rule as in StartTransaction: a failure here prevents the
            ' finish call.
            UpdateTimeIfRequired(Nothing, False)
        Else
            _ReturnCode = SeReturnCode.ExecutionOk
        End If

        ' Test if update time has failed and return if so

        If Not SeError Then

            ' Ende transaction by fetching data and return

            _ReturnCode = FinishTransactionSub(clientId, clientId.Length, transactionNumber, processData, processData.Length,
                                                processType, processType.Length, additionalData, additionalData.Length, resultSub)

        End If

        ' Fill result structure

        If SeError Then

            ' Reset return structure on error and return

            result.logTime = 0UL
            result.serialNumber = {}
            result.signatureCounter = 0UI
            result.signatureValue = {}

            Return result

        End If

        ' Copy data and return

        result.logTime = resultSub.logTime
        result.serialNumber = PtrToByteArrayAndFree(resultSub.serialNumber, resultSub.serialNumberLength)
        result.signatureCounter = resultSub.signatureCounter
        result.signatureValue = PtrToByteArrayAndFree(resultSub.signatureValue, resultSub.signatureValueLength)

        Return result

    End Function

    ''' <summary>
    ''' Gets a list of all open transactions in this TSE
    ''' </summary>
    ''' <returns>Array of UInt32 containing all open transaction numbers</returns>
    ''' <remarks>_ReturnCode variable will be filled with return code of function</remarks>
    Public Function GetOpenTransactions() As UInt32()

        Dim retPtr As IntPtr = IntPtr.Zero, retLen As Integer = 0

        ' Check if admin time must be synchronized

        If PinCache.Exists("TimeAdmin") Then
            ' Same synchronisation rule as in StartTransaction: a failure here prevents the
            ' query.
            UpdateTimeIfRequired(Nothing, False)
        Else
            _ReturnCode = SeReturnCode.ExecutionOk
        End If

        ' Test if update time has failed and return if so

        If Not SeError Then

            ' All up to date. Call get open transaction requests

            _ReturnCode = GetOpenTransactionsSub(retPtr, retLen)

        End If

        ' On error an empty array is returned, and the pointer is neither read nor freed.
        If SeError Then

            ' Return deault value on error

            Return {}

        End If

        ' PtrToUIntegerArray treats retLen as a count of 32-bit elements, not bytes.
        Return PtrToUIntegerArrayAndFree(retPtr, retLen)

    End Function

    ''' <summary>
    ''' Get data from TSE logging ERSs starting with given filters provided. If all filters are
    ''' set to default, it will return the oldest data first from oldest ERS to latest ERS and in
    ''' increasing time order.
    ''' </summary>
    ''' <param name="clientId"></param>
    ''' <param name="transactionNumber"></param>
    ''' <param name="startTransactionNumber"></param>
    ''' <param name="endTransactionNumber"></param>
    ''' <param name="startDate"></param>
    ''' <param name="endDate"></param>
    ''' <param name="maximumNumberRecords"></param>
    ''' <param name="streamOrFileName"></param>
    ''' <returns></returns>
    Public Function ExportData(Optional clientId As String = "",
                               Optional transactionNumber As UInt32 = MAX_UINT32,
                               Optional startTransactionNumber As UInt32 = 0UI, Optional endTransactionNumber As UInt32 = MAX_UINT32,
                               Optional startDate As Int64 = 0L, Optional endDate As Int64 = MAX_UINT32,
                               Optional maximumNumberRecords As Integer = 0, Optional streamOrFileName As Object = Nothing) As Byte()

        ' Nothing exports into a returned buffer, and a String names a target file. Any other
        ' object sets ErrorMissingParameter without a native call. The buffer mode returns an
        ' empty array on error, while the other modes always return Nothing.
        If Nothing Is streamOrFileName Then

            ' Export data to buffer, exit on error and return data

            Dim dataPtr As IntPtr, dataLen As Integer

            _ReturnCode = ExportDataSub(clientId, clientId.Length, transactionNumber, startTransactionNumber, endTransactionNumber,
                                    startDate, endDate, maximumNumberRecords, dataPtr, dataLen)
            If SeError Then Return {}

            Return PtrToByteArrayAndFree(dataPtr, dataLen)

        Else

            If TypeOf streamOrFileName Is String Then

                ' Export data to file

                _ReturnCode = ExportDataToFileSub(clientId, clientId.Length, transactionNumber, startTransactionNumber, endTransactionNumber,
                                                startDate, endDate, maximumNumberRecords, CStr(streamOrFileName))

            Else

                ' Export data to stream

                _ReturnCode = SeReturnCode.ErrorMissingParameter

            End If

            ' Nothing is returned here even after a successful file export; the outcome is
            ' only in ReturnCode.
            Return Nothing

        End If

    End Function

    ''' <summary>
    ''' Warp se_exportData to subsequently return log data.
    ''' </summary>
    ''' <param name="serialNumberKey">128 bit key of ERS as received by se_startTransaction, function lookups stored log data of serialNumberKey and returns log data starting after signatureCounter as a binary byte stream or Tar file. If serialNumberKey is NULL, function ignores previousSignatureCounter and starts with oldest stored log data of any ERS.</param>
    ''' <param name="previousSignatureCounter">previous function execution</param>
    ''' <param name="maximumNumberRecords">If -1 then unlimited number of records are returned. If maximumNumberRecords is set and less records are available as maximumNumberRecords, function returns as much as possible and error se_FUNCTION_CODE_CON and se_ERROR_NO_MORE_DATA_CON. If available message is returned, all associated records in ExportData() also transmitted.</param>
    ''' <param name="streamOrFileName"></param>
    ''' <returns></returns>
    Public Function ExportMoreData(serialNumberKey() As Byte, previousSignatureCounter As UInt32,
                                   Optional maximumNumberRecords As Integer = 0, Optional streamOrFileName As Object = Nothing) As Byte()

        If Nothing Is streamOrFileName Then

            ' Export more data to buffer, exit on error and return data

            Dim dataPtr As IntPtr, dataLen As Integer

            ' serialNumberKey must not be Nothing, because its Length is read before the
            ' native call.
            _ReturnCode = ExportMoreDataSub(serialNumberKey, serialNumberKey.Length, previousSignatureCounter,
                                        maximumNumberRecords, dataPtr, dataLen)
            If SeError Then Return {}

            Return PtrToByteArrayAndFree(dataPtr, dataLen)

        Else

            If TypeOf streamOrFileName Is String Then

                ' Export mor data to file

                _ReturnCode = ExportMoreDataToFileSub(serialNumberKey, serialNumberKey.Length, previousSignatureCounter,
                                        maximumNumberRecords, CStr(streamOrFileName))

            Else

                ' Export more data to stream

                _ReturnCode = SeReturnCode.ErrorMissingParameter

            End If

            Return Nothing

        End If

    End Function

    ''' <summary>
    ''' Deletes stored data of given electronic record storage
    ''' </summary>
    ''' <param name="serialNumberKey">128 bit key of ERS</param>
    ''' <param name="signatureCounter">Signature counter of ERS up to which all data will be deleted</param>
    ''' <remarks>_ReturnCode variable will be filled with return code of function</remarks>
    Public Sub DeleteStoredDataUpTo(serialNumberKey() As Byte, signatureCounter As UInt32)

        ' serialNumberKey must not be Nothing, because its Length is read before the native
        ' call.
        _ReturnCode = DeleteStoredDataUpToSub(serialNumberKey, serialNumberKey.Length, signatureCounter)

    End Sub

    ''' <summary>
    ''' Exports the certificates required to verify the trustworthiness of a signature created by the TSE
    ''' </summary>
    ''' <returns>Tar archive containing the certificates</returns>
    ''' <remarks>_ReturnCode variable will be filled with return code of function</remarks>
    Public Function ExportCertificates() As Byte()

        Dim certificatesPtr As IntPtr, certificatesLen As Integer

        _ReturnCode = ExportCertificatesSub(certificatesPtr, certificatesLen)
        If SeError Then Return {}

        Return PtrToByteArrayAndFree(certificatesPtr, certificatesLen)

    End Function

    ''' <summary>
    ''' Exports the certificates required to verify the trustworthiness of a signature created by the TSE
    ''' </summary>
    ''' <returns>List of TarFile structures denoting the certificates</returns>
    ''' <remarks>_ReturnCode variable will be filled with return code of function</remarks>
    Public Function ExportCertificatesAsList() As List(Of TarFile)

        ' On export failure ExportCertificates returns an empty array, which Untar turns into
        ' an empty list. ReturnCode keeps the error.
        Return Untar(ExportCertificates())

    End Function

    ''' <summary>
    ''' Exports a specific certificate required to verify the trustworthiness of a signature created by the TSE
    ''' </summary>
    ''' <param name="serialNumberKey">SerialNumberKey to identify certificate</param>
    ''' <returns>Certificate data</returns>
    ''' <remarks>_ReturnCode variable will be filled with return code of function</remarks>
    Public Function ExportCertificate(serialNumberKey() As Byte) As Byte()

        ' Entry names are expected to begin with the key in hex. Comparing as bytes makes that
        ' prefix match case-insensitive.
        Dim hexLen As Integer = 2 * serialNumberKey.Length
        For Each tf As TarFile In ExportCertificatesAsList()
            ' The name must be longer than the hex prefix, so a name made of the prefix alone
            ' does not match. An empty key matches the first entry with a non-empty name.
            If hexLen < tf.name.Length Then
                If serialNumberKey.SequenceEqual(HexToBytes(tf.name.Substring(0, hexLen))) Then

                    Return tf.value

                End If
            End If
        Next

        ' Also reached when the export failed; ReturnCode tells the two cases apart.
        Return {}

    End Function

    ''' <summary>
    ''' The expiration date of the certificate to validate logs
    ''' </summary>
    ''' <param name="serialNumberKey"></param>
    ''' <returns></returns>
    Public Function GetCertificateExpirationDate(serialNumberKey() As Byte) As Int64

        Dim expirationDate As Int64

        ' The value is returned whatever the return code, so check ReturnCode before using it.
        _ReturnCode = GetCertificateExpirationDateSub(serialNumberKey, serialNumberKey.Length, expirationDate)

        Return expirationDate

    End Function

    ''' <summary>
    ''' Gets the client id to serial number key mapping data of all mapped storages
    ''' </summary>
    ''' <returns>ASN.1 coded representation of se-mapping-data-type as defined in SE-API.asn1
    ''' module</returns>
    ''' <remarks>_ReturnCode variable will be filled with return code of function</remarks>
    Public Function GetERSMappings() As Byte()

        Dim mappingDataPtr As IntPtr, mappingDataLen As Integer

        _ReturnCode = GetERSMappingsSub(mappingDataPtr, mappingDataLen)
        If SeError Then Return {}

        Return PtrToByteArrayAndFree(mappingDataPtr, mappingDataLen)

    End Function

    ''' <summary>
    ''' Gets the client id to serial number key mapping data of all mapped storages
    ''' </summary>
    ''' <returns>List of client id to serial number key mappings</returns>
    Public Function GetERSMappingsAsList() As List(Of ERSMapping)

        ' Expected shape: a SEQUENCE of SEQUENCEs, each holding exactly two OCTET STRINGs
        ' (client ID, then serial number key). A fetch error gives an empty array, which
        ' decodes to EOC and yields an empty list.
        Dim seq As AsnStruct = DecodeAsn(GetERSMappings())
        ' seqItem is reused, but Add stores a copy, and each key is its own array.
        Dim seqItem As ERSMapping
        Dim retList As New List(Of ERSMapping)

        If seq.IsUniversal(AsnForm.FormConstructed, AsnUniversalTag.TagSequence) Then
            For Each keyVal As AsnStruct In CType(seq.value, List(Of AsnStruct))
                If keyVal.IsUniversal(AsnForm.FormConstructed, AsnUniversalTag.TagSequence) AndAlso
                        2 = CType(keyVal.value, List(Of AsnStruct)).Count Then
                    With CType(keyVal.value, List(Of AsnStruct))(0)
                        If Not .IsUniversal(AsnForm.FormPrimitive, AsnUniversalTag.TagOctetString) Then

                            Return New List(Of ERSMapping)()

                        End If
                        ' Encoding.Default is the system ANSI code page, the same encoding the
                        ' imports use to marshal client ID strings.
                        seqItem.clientId = Encoding.Default.GetString(CType(.value, Byte()))
                    End With
                    With CType(keyVal.value, List(Of AsnStruct))(1)
                        If Not .IsUniversal(AsnForm.FormPrimitive, AsnUniversalTag.TagOctetString) Then

                            Return New List(Of ERSMapping)()

                        End If
                        seqItem.serialNumberKey = CType(.value, Byte())
                    End With
                    retList.Add(seqItem)
                Else
                    ' Any element of a different shape discards the whole result, not just
                    ' that element.
                    Return New List(Of ERSMapping)()
                End If
            Next
        End If

        Return retList

    End Function

    ''' <summary>
    ''' Gets the Message in the TSE which is connected to the oldest Electronic Register storage connected
    ''' with the Secure Element.
    ''' </summary>
    ''' <returns>Array containing the Message in the TSE</returns>
    ''' <remarks>_ReturnCode variable will be filled with return code of function</remarks>
    Public Function ReadLogMessage() As Byte()

        Dim logMessagePtr As IntPtr, logMessageLen As Integer

        _ReturnCode = ReadLogMessageSub(logMessagePtr, logMessageLen)
        If SeError Then Return {}

        Return PtrToByteArrayAndFree(logMessagePtr, logMessageLen)

    End Function

    ''' <summary>
    ''' Exports all serial numbers (SNK) and the state of the Transaction Log/System Log/Audit Log
    ''' </summary>
    ''' <returns>Byte array containing the serial numbers and flags</returns>
    ''' <remarks>_ReturnCode variable will be filled with return code of function</remarks>
    Public Function ExportSerialNumbers() As Byte()

        Dim serialNumbersPtr As IntPtr, serialNumbersLen As Integer

        _ReturnCode = ExportSerialNumbersSub(serialNumbersPtr, serialNumbersLen)
        If SeError Then Return {}

        Return PtrToByteArrayAndFree(serialNumbersPtr, serialNumbersLen)

    End Function

    ''' <summary>
    ''' Exports all serial numbers (SNK) and the state of the Transaction Log/System Log/Audit Log
    ''' </summary>
    ''' <returns>List containing the serial numbers and flags</returns>
    Public Function ExportSerialNumbersAsList() As List(Of SerialNumberRecord)

        ' Expected shape: a SEQUENCE of records. Each record is a SEQUENCE holding an OCTET
        ' STRING key and a SEQUENCE of exactly three one-octet context-specific primitives
        ' tagged [0], [1] and [2] in that order. Any deviation returns an empty list and
        ' discards records already read.
        Dim seq As AsnStruct = DecodeAsn(ExportSerialNumbers())
        Dim seqItem As SerialNumberRecord
        Dim retList As New List(Of SerialNumberRecord)

        If seq.IsUniversal(AsnForm.FormConstructed, AsnUniversalTag.TagSequence) Then
            For Each record As AsnStruct In CType(seq.value, List(Of AsnStruct))
                If Not record.IsUniversal(AsnForm.FormConstructed, AsnUniversalTag.TagSequence) OrElse
                        2 <> CType(record.value, List(Of AsnStruct)).Count Then

                    Return New List(Of SerialNumberRecord)()

                End If
                With CType(record.value, List(Of AsnStruct))(0)
                    If Not .IsUniversal(AsnForm.FormPrimitive, AsnUniversalTag.TagOctetString) Then

                        Return New List(Of SerialNumberRecord)()

                    End If
                    seqItem.serialNumberKey = CType(.value, Byte())
                End With
                With CType(record.value, List(Of AsnStruct))(1)
                    If Not .IsUniversal(AsnForm.FormConstructed, AsnUniversalTag.TagSequence) OrElse
                            3 <> CType(.value, List(Of AsnStruct)).Count Then

                        Return New List(Of SerialNumberRecord)()

                    End If
                    With CType(.value, List(Of AsnStruct))(0)
                        ' [0] is the transaction log flag, [1] the system log flag, [2] the
                        ' audit log flag; a nonzero octet means True.
                        If Not .IsEqual(AsnClass.ClassContext, AsnForm.FormPrimitive, &H0UI) OrElse
                                1 <> CType(.value, Byte()).Length Then

                            Return New List(Of SerialNumberRecord)()

                        End If
                        seqItem.transactionLog = (0 <> CType(.value, Byte())(0))
                    End With
                    With CType(.value, List(Of AsnStruct))(1)
                        If Not .IsEqual(AsnClass.ClassContext, AsnForm.FormPrimitive, &H1UI) OrElse
                                1 <> CType(.value, Byte()).Length Then

                            Return New List(Of SerialNumberRecord)()

                        End If
                        seqItem.sytemLog = (0 <> CType(.value, Byte())(0))
                    End With
                    With CType(.value, List(Of AsnStruct))(2)
                        If Not .IsEqual(AsnClass.ClassContext, AsnForm.FormPrimitive, &H2UI) OrElse
                                1 <> CType(.value, Byte()).Length Then

                            Return New List(Of SerialNumberRecord)()

                        End If
                        seqItem.auditLog = (0 <> CType(.value, Byte())(0))
                    End With
                End With
                retList.Add(seqItem)
            Next
        End If

        Return retList

    End Function

    ''' <summary>
    ''' Gets the maximum number of clients which are supported at the same time
    ''' </summary>
    ''' <returns>Maximum number of clients which are supported at the same time</returns>
    ''' <remarks>_ReturnCode variable will be filled with return code of function</remarks>
    Public Function GetMaxNumberOfClients() As UInt32

        Dim ret As UInt32

        _ReturnCode = GetMaxNumberOfClientsSub(ret)

        ' Like the other counter getters below, this returns the value even when ReturnCode
        ' reports an error.
        Return ret

    End Function

    ''' <summary>
    ''' Gets the number of clients currently registered
    ''' </summary>
    ''' <returns>Number of clients currently registered</returns>
    ''' <remarks>_ReturnCode variable will be filled with return code of function</remarks>
    Public Function GetCurrentNumberOfClients() As UInt32

        Dim ret As UInt32

        _ReturnCode = GetCurrentNumberOfClientsSub(ret)

        Return ret

    End Function

    ''' <summary>
    ''' Gets the number of transactions which are supported at the same time
    ''' </summary>
    ''' <returns>Maximum number of transactions which are supported at the same time</returns>
    ''' <remarks>_ReturnCode variable will be filled with return code of function</remarks>
    Public Function GetMaxNumberOfTransactions() As UInt32

        Dim ret As UInt32

        _ReturnCode = GetMaxNumberOfTransactionsSub(ret)

        Return ret

    End Function

    ''' <summary>
    ''' Gets the number of active transactions currently registered
    ''' </summary>
    ''' <returns>Number of active transactions currently registered</returns>
    ''' <remarks>_ReturnCode variable will be filled with return code of function</remarks>
    Public Function GetCurrentNumberOfTransactions() As UInt32

        Dim ret As UInt32

        _ReturnCode = GetCurrentNumberOfTransactionsSub(ret)

        Return ret

    End Function

    ''' <summary>
    ''' Gets the transaction counter
    ''' </summary>
    ''' <returns>Transaction counter</returns>
    Public Function GetTransactionCounter() As UInt32

        Dim ret As UInt32

        _ReturnCode = GetTransactionCounterSub(ret)

        Return ret

    End Function

    ''' <summary>
    ''' Gets the total amount of memory used for logging
    ''' </summary>
    ''' <returns>Total amount of memory which is used for logging</returns>
    ''' <remarks>_ReturnCode variable will be filled with return code of function</remarks>
    Public Function GetTotalLogMemory() As UInt64

        Dim ret As UInt64

        _ReturnCode = GetTotalLogMemorySub(ret)

        Return ret

    End Function

    ''' <summary>
    ''' Gets the unallocated amount of memory for logging
    ''' </summary>
    ''' <returns>Unallocated amount of memory</returns>
    ''' <remarks>_ReturnCode variable will be filled with return code of function</remarks>
    Public Function GetAvailableLogMemory() As UInt64

        Dim ret As UInt64

        _ReturnCode = GetAvailableLogMemorySub(ret)

        Return ret

    End Function

    ''' <summary>
    ''' Gets the signature counter of given electronic record storage
    ''' </summary>
    ''' <param name="serialNumberKey">Byte array containing 128 bit key identifying the ERS to query.</param>
    ''' <returns>Signature counter of ERS given by serialNumberKey</returns>
    ''' <remarks>_ReturnCode variable will be filled with return code of function</remarks>
    Public Function GetSignatureCounter(serialNumberKey() As Byte) As UInt32

        Dim ret As UInt32

        ' serialNumberKey must not be Nothing, because its Length is read before the native
        ' call.
        _ReturnCode = GetSignatureCounterSub(serialNumberKey, serialNumberKey.Length, ret)

        Return ret

    End Function

    ''' <summary>
    ''' Returns the variant for transaction updates, which is supported by this TSE.
    ''' </summary>
    ''' <returns>Support transaction update variant</returns>
    ''' <remarks>_ReturnCode variable will be filled with return code of function</remarks>
    Public Function GetSupportedTransactionUpdateVariants() As SeUpdateVariants

        Dim ret As SeUpdateVariants

        _ReturnCode = GetSupportedTransactionUpdateVariantsSub(ret)

        Return ret

    End Function

    ''' <summary>
    ''' Returns the time synchronization variant, the TSE supports
    ''' </summary>
    ''' <returns>Supported time syncronization variant</returns>
    ''' <remarks>_ReturnCode variable will be filled with return code of function</remarks>
    Public Function GetTimeSyncVariant() As SeSyncVariants

        Dim ret As SeSyncVariants

        _ReturnCode = GetTimeSyncVariantSub(ret)

        Return ret

    End Function

    ''' <summary>
    ''' Return the signature algorithm
    ''' </summary>
    ''' <returns>Byte array containing the ASN.1 structure of the signature algorithm</returns>
    ''' <remarks>_ReturnCode variable will be filled with return code of function</remarks>
    Public Function GetSignatureAlgorithm() As Byte()

        Dim signatureAlgorithmPtr As IntPtr, signatureAlgorithmLen As Integer

        _ReturnCode = GetSignatureAlgorithmSub(signatureAlgorithmPtr, signatureAlgorithmLen)
        If SeError Then Return {}

        Return PtrToByteArrayAndFree(signatureAlgorithmPtr, signatureAlgorithmLen)

    End Function

    ''' <summary>
    ''' Return the signature algorithm
    ''' </summary>
    ''' <returns>String containing the name of the signature algorithm</returns>
    ''' <remarks>_ReturnCode variable will be filled with return code of function</remarks>
    Public Function GetSignatureAlgorithmAsString() As String

        ' Only the first element of the algorithm sequence is read, and it must be an OBJECT
        ' IDENTIFIER. Its content octets are compared with the fixed sequences below; any
        ' other value, or a failed export, gives "".
        Dim seq As AsnStruct = DecodeAsn(GetSignatureAlgorithm())
        Dim str As String = ""

        If seq.IsUniversal(AsnForm.FormConstructed, AsnUniversalTag.TagSequence) AndAlso
                0 < CType(seq.value, List(Of AsnStruct)).Count Then

            With CType(seq.value, List(Of AsnStruct))(0)
                If .IsUniversal(AsnForm.FormPrimitive, AsnUniversalTag.TagObjectIdentifier) Then
                    If New Byte() {&H4, &H0, &H7F, &H0, &H7, &H1, &H1, &H4, &H1, &H3}.SequenceEqual(
                            CType(.value, Byte())) Then

                        str = "ecdsa-plain-SHA256"

                    ElseIf New Byte() {&H4, &H0, &H7F, &H0, &H7, &H1, &H1, &H4, &H1, &H4}.SequenceEqual(
                            CType(.value, Byte())) Then

                        str = "ecdsa-plain-SHA384"

                    ElseIf New Byte() {&H4, &H0, &H7F, &H0, &H7, &H1, &H1, &H4, &H1, &H5}.SequenceEqual(
                            CType(.value, Byte())) Then

                        str = "ecdsa-plain-SHA512"

                    ElseIf New Byte() {&H4, &H0, &H7F, &H0, &H7, &H1, &H1, &H4, &H4, &H2}.SequenceEqual(
                            CType(.value, Byte())) Then

                        str = "ecsdsa-plain-SHA256"

                    ElseIf New Byte() {&H4, &H0, &H7F, &H0, &H7, &H1, &H1, &H4, &H4, &H3}.SequenceEqual(
                            CType(.value, Byte())) Then

                        str = "ecsdsa-plain-SHA384"

                    ElseIf New Byte() {&H4, &H0, &H7F, &H0, &H7, &H1, &H1, &H4, &H4, &H4}.SequenceEqual(
                            CType(.value, Byte())) Then

                        str = "ecsdsa-plain-SHA512"

                    End If
                End If
            End With
        End If

        Return str

    End Function

    ''' <summary>
    ''' Gets the Time Synchronization Interval (in seconds)
    ''' </summary>
    ''' <returns>Time Synchronization Interval (in seconds)</returns>
    ''' <remarks>_ReturnCode variable will be filled with return code of function</remarks>
    Public Function GetTimeSyncInterval() As UInt32

        ' Passing the property ByRef makes VB pass a temporary and write it back to the
        ' property after the call, whatever the return code. A device that reports 0 is
        ' queried again on every call.
        If 0UI = TimeSyncInterval Then

            ' Fetch the time synchronization interval

            _ReturnCode = GetTimeSyncIntervalSub(TimeSyncInterval)

        Else

            ' Use chached version

            _ReturnCode = SeReturnCode.ExecutionOk

        End If

        Return TimeSyncInterval

    End Function

    ''' <summary>
    ''' Deletes the stored data
    ''' </summary>
    ''' <remarks>_ReturnCode variable will be filled with return code of function</remarks>
    Public Sub DeleteStoredData()

        _ReturnCode = DeleteStoredDataSub()

    End Sub

    ''' <summary>
    ''' Authenticates a user
    ''' </summary>
    ''' <param name="userId">Name to authenticate (Only admin and timeadmin possible)</param>
    ''' <param name="pin">Pin code to authenticate with</param>
    ''' <returns></returns>
    ''' <remarks>_ReturnCode variable will be filled with return code of function</remarks>
    Public Function AuthenticateUser(userId As String, pin As Byte()) As AuthenticateUserResult

        ' A call with only userId and pin binds to this overload, because VB prefers the
        ' candidate that needs no optional defaults. It neither reads nor changes the PIN
        ' cache. pin must not be Nothing, since its Length is read before the native call.
        Dim ret As AuthenticateUserResult

        _ReturnCode = AuthenticateUserSub(userId, userId.Length, pin, pin.Length, ret.authenticationResult,
            ret.remainingRetries)

        Return ret

    End Function

    ''' <summary>
    ''' Authenticates a user, using the cached PIN if no PIN is provided
    ''' </summary>
    ''' <param name="userId">Name to authenticate (Only admin and timeadmin possible)</param>
    ''' <param name="pin">Pin code to authenticate with</param>
    ''' <param name="enableAutoPinCache">If True, the provided PIN is cached to allow for automatic update time and start transaction operations</param>
    ''' <returns></returns>
    ''' <remarks>_ReturnCode variable will be filled with return code of function</remarks>
    Public Function AuthenticateUser(userId As String, Optional pin As Byte() = Nothing,
                                     Optional enableAutoPinCache As Boolean = False) As AuthenticateUserResult

        Dim ret As AuthenticateUserResult

        ' If pin is not provided, take it from the cache

        If (Nothing Is pin) OrElse (PinCache.Length <> pin.Length) Then

            ' A PIN that is missing, or whose length differs from the cache length, is
            ' replaced by the cached PIN. A PIN of any other length is therefore never sent
            ' through this overload.
            pin = PinCache.GetPin(userId)
            ' GetPin returns an empty array for an unknown user, which fails this length
            ' check.
            If (Nothing Is pin) OrElse (PinCache.Length <> pin.Length) Then

                ' Exit since we have no PIN to authenticate with

                _ReturnCode = SeReturnCode.ErrorMissingParameter
                ' Nothing for a structure gives zeroed fields, so authenticationResult reads
                ' authenticationOk here. Callers must check ReturnCode before looking at the
                ' result.
                Return Nothing

            End If
        End If

        ' Authenticate user

        _ReturnCode = AuthenticateUserSub(userId, userId.Length, pin, pin.Length, ret.authenticationResult, ret.remainingRetries)

        ' If failed or user not authenticated, invalidate user's pin from our internal cache. Otherwise
        ' store PIN if enableAutoPinCache is set.

        If (SeError) OrElse (ret.authenticationResult <> SeAuthenticationResult.authenticationOk) Then

            ' Any failure removes the user's cached PIN, even one that came from the cache and
            ' even when caching was not requested. Automatic synchronisation then stops using
            ' it.
            PinCache.SetPin(userId)

        Else

            ' Success without enableAutoPinCache leaves an existing cached PIN in place.
            If enableAutoPinCache Then PinCache.SetPin(userId, pin)

        End If

        Return ret

    End Function

    ''' <summary>
    ''' Removes the cached PIN of a user, or all cached PINs if no user is given
    ''' </summary>
    ''' <param name="userId">Name to authenticate (Only admin and timeadmin possible)</param>
    ''' <remarks>_ReturnCode variable will be filled with return code of function</remarks>
    Public Sub DisableAutoPinCache(Optional userId As String = Nothing)

        ' Nothing clears every cached PIN; a user ID removes only that user's entry.
        If Nothing Is userId Then

            PinCache.Clear()

        Else

            PinCache.SetPin(userId)

        End If

        ' Changing the cache involves no native call, so this always reports success.
        _ReturnCode = SeReturnCode.ExecutionOk

    End Sub

    ''' <summary>
    ''' Logs out a user
    ''' </summary>
    ''' <param name="userId">Name to authenticate (Only admin and timeadmin possible)</param>
    ''' <remarks>_ReturnCode variable will be filled with return code of function</remarks>
    Public Sub LogOut(userId As String)

        ' userId must not be Nothing, because its Length is read before the native call.
        _ReturnCode = LogOutSub(userId, userId.Length)

    End Sub

    ''' <summary>
    ''' Unblocks a user with the PUK and sets a new PIN
    ''' </summary>
    ''' <returns></returns>
    Public Function UnblockUser(userId As String, puk As Byte(), newPin As Byte()) As SeUnblockResult

        Dim ret As SeUnblockResult

        ' The PIN cache is not touched here. A cached PIN for userId keeps its old value after
        ' a successful unblock, until an authentication with it fails and removes it.
        _ReturnCode = UnblockUserSub(userId, userId.Length, puk, puk.Length, newPin, newPin.Length, ret)

        Return ret

    End Function

    ''' <summary>
    ''' Returns the wear indicator of the TSE's storage
    ''' </summary>
    ''' <returns>uint32_t Containing the wear indicator</returns>
    ''' <remarks>_ReturnCode variable will be filled with return code of function</remarks>
    Public Function GetWearIndicator() As UInt32

        Dim ret As UInt32

        _ReturnCode = GetWearIndicatorSub(ret)

        Return ret

    End Function

    ''' <summary>
    ''' Exports the public key of the private key referencing serialNumberKey as stored during generation
    ''' of new key by a start transaction. Encoding is as mandated by ASN.1 (X.509 SubjectPublicKeyInfo)
    ''' </summary>
    ''' <param name="serialNumberKey">Key of the secure element to identify the private key used for signing.</param>
    ''' <returns>Public key of given serialNumber as a byte array</returns>
    ''' <remarks>_ReturnCode variable will be filled with return code of function</remarks>
    Public Function ExportPublicKey(serialNumberKey As Byte()) As Byte()

        Dim publicKeyPtr As IntPtr, publicKeyLen As Integer

        ' serialNumberKey must not be Nothing, because its Length is read before the native
        ' call.
        _ReturnCode = ExportPublicKeySub(serialNumberKey, serialNumberKey.Length, publicKeyPtr, publicKeyLen)
        If SeError Then Return {}

        Return PtrToByteArrayAndFree(publicKeyPtr, publicKeyLen)

    End Function

#End Region

#End Region

#End Region

End Class
