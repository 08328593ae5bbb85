' Declares the interop layer for a USB device reached through a native DLL. It pairs structures
' that mirror the USB setup packet, pipe information, an interface descriptor and a GUID with
' Declare entry points that open the device, query it, move data over pipes and run control
' transfers. No entry point takes a device handle, so the device they act on is state held inside
' the DLL between calls. Structures go ByRef, which hands the DLL a pointer to their fields in
' declaration order, so field order and widths must not change.
Imports System
''' <summary>
''' Mirrors the 8-byte USB setup packet: request type and request code bytes, then the 16-bit value,
''' index and length fields, in that order. usb_ControlTransfer receives it by reference.
''' </summary>
Structure WINUSB_SETUP_PACKET
    Dim RequestType As Byte
    Dim Request As Byte
    Dim Value As UInt16
    Dim Index As UInt16
    Dim Length As UInt16
End Structure

''' <summary>
''' The values are the USB standard descriptor type codes, so a member can be used directly as a
''' descriptor type byte.
''' </summary>
Public Enum DESCRIPTOR_TYPE As Integer
    DEVICE_DESCRIPTOR = 1
    CONFIGURATION_DESCRIPTOR = 2
    STRING_DESCRIPTOR = 3
    INTERFACE_DESCRIPTOR = 4
    ENDPOINT_DESCRIPTOR = 5
End Enum

''' <summary>
''' No explicit values, so members number 0 to 3 in declaration order, which is the USB transfer
''' type order: control 0, isochronous 1, bulk 2, interrupt 3. Reordering them would change what a
''' returned PipeType means.
''' </summary>
Enum USBD_PIPE_TYPE

    UsbdPipeTypeControl
    UsbdPipeTypeIsochronous
    UsbdPipeTypeBulk
    UsbdPipeTypeInterrupt

End Enum

''' <summary>
''' Filled by usb_QueryPipe for one endpoint. PipeId is the value the read and write calls take.
''' </summary>
Structure WINUSB_PIPE_INFORMATION
    Dim PipeType As USBD_PIPE_TYPE
    Dim PipeId As Byte
    Dim MaximumPacketSize As UShort
    Dim Interval As Byte
End Structure
''' <summary>
''' The device interface GUID passed ByRef to usb_open_device: the 16-byte GUID layout of a 32-bit,
''' two 16-bit and eight 8-bit fields.
''' </summary>
Structure GUID_APP
    ''' <summary>
    ''' Together these fields come to 16 bytes (4 + 2 + 2 + 8), read by the DLL as one GUID.
    ''' </summary>
    Dim DataA As Integer
    Dim DataB As UInt16
    Dim DataC As UInt16
    Dim Data0 As Byte
    Dim Data1 As Byte
    Dim Data2 As Byte
    Dim Data3 As Byte
    Dim Data4 As Byte
    Dim Data5 As Byte
    Dim Data6 As Byte
    Dim Data7 As Byte
End Structure

''' <summary>
''' The standard 9-byte USB interface descriptor, filled in by usb_QueryInterfaceSettings.
''' </summary>
Structure USB_INTERFACE_DESCRIPTOR
    Dim bLength As Byte
    Dim bDescriptorType As Byte
    Dim bInterfaceNumber As Byte
    Dim bAlternateSetting As Byte
    Dim bNumEndpoints As Byte
    Dim bInterfaceClass As Byte
    Dim bInterfaceSubClass As Byte
    Dim bInterfaceProtocol As Byte
    Dim iInterface As Byte
End Structure
Module Module1

    ''' <summary>
    ''' This is an Integer code, the type that the PolicyType parameters of the pipe policy calls
    ''' take.
    ''' </summary>
    Public Const PIPE_TRANSFER_TIMEOUT As Integer = 3

    ''' <summary>
    ''' Returns True when the DLL opened the device for the GUID given.
    ''' </summary>
    Declare Function usb_open_device _
                        Lib "FSLwinusb.dll" _
                       (ByRef my_guid As GUID_APP) As Boolean

    Declare Function usb_Free Lib "FSLwinusb.dll" () As Boolean

    ''' <summary>
    ''' The In and Out attributes make the marshaller copy the array both ways, so bytes the DLL
    ''' writes land in the caller's Buffer. LengthTransferred reports how many arrived.
    ''' </summary>
    Declare Function usb_GetDescriptor _
                       Lib "FSLwinusb.dll" _
                       (ByVal DescriptorType As Byte, _
                        ByVal Index As Byte, _
                        ByVal LanguageID As Integer, _
                        <Runtime.InteropServices.InAttribute(), Runtime.InteropServices.OutAttribute()> ByVal Buffer() As Byte, _
                        ByVal BufferLength As Integer, _
                        ByRef LengthTransferred As Integer) As Boolean

    Declare Function usb_QueryInterfaceSettings _
                      Lib "FSLwinusb.dll" _
                      (ByVal AlternateInterfaceNumber As Byte, _
                       ByRef UsbAltInterfaceDescriptor As USB_INTERFACE_DESCRIPTOR) As Boolean

    ''' <summary>
    ''' BufferLength is ByRef, so it carries the size in and may come back changed.
    ''' </summary>
    Declare Function usb_QueryDeviceInformation _
                      Lib "FSLwinusb.dll" _
                      (ByVal InformationType As Byte, _
                       ByRef BufferLength As ULong, _
                       <Runtime.InteropServices.InAttribute(), Runtime.InteropServices.OutAttribute()> ByVal Buffer() As Byte) As Boolean

    Declare Function usb_SetCurrentAlternateSetting _
                      Lib "FSLwinusb.dll" _
                      (ByVal SettingNumber As Byte) As Boolean

    Declare Function usb_GetCurrentAlternateSetting _
                      Lib "FSLwinusb.dll" _
                      (ByRef SettingNumber As Byte) As Boolean

    Declare Function usb_QueryPipe _
                      Lib "FSLwinusb.dll" _
                      (ByVal AlternateInterfaceNumber As Byte, _
                       ByVal PipeIndex As Byte, _
                       ByRef PipeInformation As WINUSB_PIPE_INFORMATION) As Boolean

    Declare Function usb_SetPipePolicy _
                      Lib "FSLwinusb.dll" _
                      (ByVal PipeID As Byte, _
                       ByVal PolicyType As Integer, _
                       ByVal ValueLength As Integer, _
                       ByRef Value As Object) As Boolean

    Declare Function usb_GetPipePolicy _
                      Lib "FSLwinusb.dll" _
                      (ByVal PipeID As Byte, _
                       ByVal PolicyType As Integer, _
                       ByRef ValueLength As Integer, _
                       ByRef Value As Object) As Boolean

    ''' <summary>
    ''' Reads into Buffer from pipe PipeID and reports the count in LengthTransferred. The wrappers
    ''' treat any count other than BufferLength as failure.
    ''' </summary>
    Declare Function usb_ReadPipe _
                      Lib "FSLwinusb.dll" _
                      (ByVal PipeID As Byte, _
                      <Runtime.InteropServices.InAttribute(), Runtime.InteropServices.OutAttribute()> ByVal Buffer() As Byte, _
                       ByVal BufferLength As Integer, _
                       ByRef LengthTransferred As Integer) As Boolean

    Declare Function usb_WritePipe _
                      Lib "FSLwinusb.dll" _
                      (ByVal PipeID As Byte, _
                      <Runtime.InteropServices.InAttribute(), Runtime.InteropServices.OutAttribute()> ByVal Buffer() As Byte, _
                       ByVal BufferLength As Integer, _
                       ByRef LengthTransferred As Integer) As Boolean

    ''' <summary>
    ''' Buffer carries both attributes because the data stage can flow either way, depending on the
    ''' direction bit of the request type.
    ''' </summary>
    Declare Function usb_ControlTransfer _
                      Lib "FSLwinusb.dll" _
                      (ByRef SetupPacket As WINUSB_SETUP_PACKET, _
                      <Runtime.InteropServices.InAttribute(), Runtime.InteropServices.OutAttribute()> ByVal Buffer() As Byte, _
                       ByVal BufferLength As Integer, _
                       ByRef LengthTransferred As Integer) As Boolean

    Declare Function usb_ResetPipe _
                      Lib "FSLwinusb.dll" _
                      (ByVal PipeID As Byte) As Boolean

    Declare Function usb_AbortPipe _
                     Lib "FSLwinusb.dll" _
                     (ByVal PipeID As Byte) As Boolean

    Declare Function usb_FlushPipe _
                      Lib "FSLwinusb.dll" _
                      (ByVal PipeID As Byte) As Boolean

    ''' <summary>
    ''' Value is a single byte passed ByRef, so the DLL gets a pointer to it, with ValueLength
    ''' giving its size.
    ''' </summary>
    Declare Function usb_SetPowerPolicy _
                      Lib "FSLwinusb.dll" _
                      (ByVal PolicyType As Integer, _
                       ByVal ValueLength As Integer, _
                       ByRef Value As Byte) As Boolean

    Declare Function usb_GetPowerPolicy _
                      Lib "FSLwinusb.dll" _
                      (ByVal PolicyType As Integer, _
                       ByRef ValueLength As Integer, _
                       ByRef Value As Byte) As Boolean

End Module
