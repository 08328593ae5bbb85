' Wraps the native USB calls for one device behind Boolean helpers and keeps connection state in
' shared module fields. fnWinusb_OpenConfig_DeviceB opens the device and fills sWinusb_ep0 to
' sWinusb_ep3 with pipe information. The pipe read and write helpers take their pipe IDs from
' those records, so the open must run first. Each transfer helper counts a transfer as good only
' when the byte count moved equals the length requested. With bDebugMode set, every USB helper
' returns True without touching the device, except that the control helpers still return False
' while bJM128_Working is False.
Imports System.IO.BinaryReader
Module functions_winusb

    Public bPlotRightToLeft As Boolean = False
    ''' <summary>
    ''' Upper bounds of 15 and 31 give shared buffers of 16 and 32 bytes.
    ''' </summary>
    Public baWinusb_buffer_out(15) As Byte
    Public baWinusb_buffer_out32(31) As Byte
    Public baWinusb_buffer_in(15) As Byte
    Public baWinusb_buffer_in32(31) As Byte
    Public icuentams As Integer
    Public sWinusb As USB_INTERFACE_DESCRIPTOR
    Public sWinusb_ep0 As WINUSB_PIPE_INFORMATION
    Public sWinusb_ep1 As WINUSB_PIPE_INFORMATION
    Public sWinusb_ep2 As WINUSB_PIPE_INFORMATION
    Public sWinusb_ep3 As WINUSB_PIPE_INFORMATION
    Public bWindowsBussy As Boolean = False
    Public bootloader_working As Boolean = False
    Public datalogger_working As Boolean = False
    Public bridge_working As Boolean = False
    Public bDebugMode As Boolean = False ' Para depurar el sw sin la JM128
    Public bJM128_Working As Boolean
    Public bWrite_Good As Boolean ' Flow control para la función Write
    Public bRead_Good As Boolean ' Flow control para la función Read
    Public conectado As Boolean
    Public bgADC_started As Boolean = False
    ''' <summary>
    ''' Trims the value and pads a single character with a leading zero. For example, " A" becomes
    ''' "0A", while "1F" or "100" comes back unchanged. Because valor is ByRef, the caller's
    ''' variable is also replaced by the trimmed text.
    ''' </summary>
    Public Function fnHexa(ByRef valor As Object) As String
        valor = Trim(valor)
        fnHexa = valor
        If Len(valor) = 1 Then
            fnHexa = "0" & valor
        End If
    End Function

    ' Esta función abre la JM128
    Public Function fnWinusb_OpenConfig_DeviceB() As Boolean
        If bDebugMode Then Return True
        Dim Resultado As Boolean
        Dim Resultado_funcion = False
        ' Cleared here and not set again in this function, so fnWinusb_ControlOut and
        ' fnWinusb_ControlIn return False while it stays False.
        bJM128_Working = False
        Dim usb_guid_app As GUID_APP
        ' VB types a hexadecimal literal that fits in 32 bits as Integer, so DataA holds this bit
        ' pattern as written even though it exceeds Integer's positive range.
        usb_guid_app.DataA = &H91528240
        usb_guid_app.DataB = &HA1FC
        usb_guid_app.DataC = &H47E9
        usb_guid_app.Data0 = &HB6
        usb_guid_app.Data1 = &H8C
        usb_guid_app.Data2 = &HBF
        usb_guid_app.Data3 = &H5D
        usb_guid_app.Data4 = &H17
        usb_guid_app.Data5 = &H3E
        usb_guid_app.Data6 = &H71
        usb_guid_app.Data7 = &H52
        ' An exception from the native calls, such as the DLL not being found, jumps to usbnoabre.
        ' The function then returns whatever Resultado_funcion held at that point, which is False
        ' if the open itself failed.
        On Error GoTo usbnoabre
        Resultado = usb_open_device(usb_guid_app)
        ' Success depends only on the open. Each query fills its endpoint record, and
        ' Resultado_funcion is set True after all four whatever they returned.
        If Resultado Then
            Resultado_funcion = fnWinusb_QueryPipe(0, 0, sWinusb_ep0)
            Resultado_funcion = fnWinusb_QueryPipe(0, 1, sWinusb_ep1)
            Resultado_funcion = fnWinusb_QueryPipe(0, 2, sWinusb_ep2)
            Resultado_funcion = fnWinusb_QueryPipe(0, 3, sWinusb_ep3)
            Resultado_funcion = True
        End If
usbnoabre:
        On Error GoTo 0

        Return Resultado_funcion
    End Function

    ''' <summary>
    ''' In debug mode PipeInformation is left untouched, so its PipeId stays at the structure
    ''' default of 0.
    ''' </summary>
    Public Function fnWinusb_QueryPipe(ByVal AlternateInterfaceNumber As Byte, ByVal PipeIndex As Byte, ByRef PipeInformation As WINUSB_PIPE_INFORMATION) As Boolean
        If bDebugMode Then Return True
        Return usb_QueryPipe(AlternateInterfaceNumber, PipeIndex, PipeInformation)
    End Function
    Public Function fnWinusb_Write_Pipe0(ByVal Buffer() As Byte, ByVal BufferLength As Integer) As Boolean

        If bDebugMode Then Return True
        Dim resul As Boolean
        Dim bytes_escritos_length As Integer
        bWrite_Good = False
        ' Uses the pipe ID recorded for index 0 by fnWinusb_OpenConfig_DeviceB, which is 0 until
        ' that has run. Success is judged by the byte count alone: a 16-byte write that reports 10
        ' bytes returns False.
        resul = usb_WritePipe(sWinusb_ep0.PipeId, Buffer, BufferLength, bytes_escritos_length)
        If bytes_escritos_length = BufferLength Then
            fnWinusb_Write_Pipe0 = True
        Else
            fnWinusb_Write_Pipe0 = False
        End If
        Return fnWinusb_Write_Pipe0

    End Function
    ''' <summary>
    ''' Same count rule as fnWinusb_Write_Pipe0, sending on the pipe found at index 1.
    ''' </summary>
    Public Function fnWinusb_Write_Pipe1(ByVal Buffer() As Byte, ByVal BufferLength As Integer) As Boolean

        If bDebugMode Then Return True
        Dim resul As Boolean
        Dim bytes_escritos_length As Integer
        bWrite_Good = False
        resul = usb_WritePipe(sWinusb_ep1.PipeId, Buffer, BufferLength, bytes_escritos_length)
        If bytes_escritos_length = BufferLength Then
            fnWinusb_Write_Pipe1 = True
        Else
            fnWinusb_Write_Pipe1 = False
        End If
        Return fnWinusb_Write_Pipe1

    End Function

    ''' <summary>
    ''' Same count rule, sending on the pipe found at index 2.
    ''' </summary>
    Public Function fnWinusb_Write_Pipe2(ByVal Buffer() As Byte, ByVal BufferLength As Integer) As Boolean

        If bDebugMode Then Return True
        Dim resul As Boolean
        Dim bytes_escritos_length As Integer
        bWrite_Good = False
        resul = usb_WritePipe(sWinusb_ep2.PipeId, Buffer, BufferLength, bytes_escritos_length)
        If bytes_escritos_length = BufferLength Then
            fnWinusb_Write_Pipe2 = True
        Else
            fnWinusb_Write_Pipe2 = False
        End If
        Return fnWinusb_Write_Pipe2

    End Function
    ''' <summary>
    ''' Same count rule, sending on the pipe found at index 3.
    ''' </summary>
    Public Function fnWinusb_Write_Pipe3(ByVal Buffer() As Byte, ByVal BufferLength As Integer) As Boolean

        If bDebugMode Then Return True
        Dim resul As Boolean
        Dim bytes_escritos_length As Integer
        bWrite_Good = False
        resul = usb_WritePipe(sWinusb_ep3.PipeId, Buffer, BufferLength, bytes_escritos_length)
        If bytes_escritos_length = BufferLength Then
            fnWinusb_Write_Pipe3 = True
        Else
            fnWinusb_Write_Pipe3 = False
        End If
        Return fnWinusb_Write_Pipe3

    End Function
    ''' <summary>
    ''' Fills buffer_in in place from the pipe found at index 0. It returns True only when exactly
    ''' BufferLenght bytes arrived. The result is set through the function name, with no explicit
    ''' Return.
    ''' </summary>
    Public Function fnWinusb_Read_Pipe0(ByRef buffer_in() As Byte, ByVal BufferLenght As Integer) As Boolean

        If bDebugMode Then Return True
        Dim bytesleidos_length As Integer
        Dim Resultado As Boolean
        bRead_Good = False
        Resultado = usb_ReadPipe(sWinusb_ep0.PipeId, buffer_in, BufferLenght, bytesleidos_length)
        If bytesleidos_length = BufferLenght Then
            fnWinusb_Read_Pipe0 = True
        Else
            fnWinusb_Read_Pipe0 = False
        End If

    End Function
    ''' <summary>
    ''' Same read and count rule, on the pipe found at index 1.
    ''' </summary>
    Public Function fnWinusb_Read_Pipe1(ByRef buffer_in() As Byte, ByVal BufferLenght As Integer) As Boolean

        If bDebugMode Then Return True
        Dim bytesleidos_length As Integer
        Dim Resultado As Boolean
        bRead_Good = False
        Resultado = usb_ReadPipe(sWinusb_ep1.PipeId, buffer_in, BufferLenght, bytesleidos_length)
        If bytesleidos_length = BufferLenght Then
            fnWinusb_Read_Pipe1 = True
        Else
            fnWinusb_Read_Pipe1 = False
        End If

    End Function

    ''' <summary>
    ''' Same read and count rule, on the pipe found at index 2.
    ''' </summary>
    Public Function fnWinusb_Read_Pipe2(ByRef buffer_in() As Byte, ByVal BufferLenght As Integer) As Boolean

        If bDebugMode Then Return True
        Dim bytesleidos_length As Integer
        Dim Resultado As Boolean
        bRead_Good = False
        Resultado = usb_ReadPipe(sWinusb_ep2.PipeId, buffer_in, BufferLenght, bytesleidos_length)
        If bytesleidos_length = BufferLenght Then
            fnWinusb_Read_Pipe2 = True
        Else
            fnWinusb_Read_Pipe2 = False
        End If

    End Function
    ''' <summary>
    ''' Reads from the pipe found at index 3 with the same count rule, and also zeroes the shared
    ''' icuentams before the transfer.
    ''' </summary>
    Public Function fnWinusb_Read_Pipe3(ByRef buffer_in() As Byte, ByVal BufferLenght As Integer) As Boolean
        Dim bytesleidos_length As Integer
        If bDebugMode Then Return True
        Dim Resultado As Boolean
        If bgADC_started = False Then
            Resultado = True
        End If
        bRead_Good = False
        icuentams = 0
        Resultado = usb_ReadPipe(sWinusb_ep3.PipeId, buffer_in, BufferLenght, bytesleidos_length)
        If bytesleidos_length = BufferLenght Then
            fnWinusb_Read_Pipe3 = True
        Else
            fnWinusb_Read_Pipe3 = False
        End If

    End Function

    ' Se usa para determinar si la conexión USB sigue activa.
    ' Poll USB device to determine if it is still connected.
    Public Function fnWinusbAlive() As Boolean
        Dim Resultado_descriptor As Boolean
        Dim n_ident As Long
        Dim arraget_size_of_buffer() As Byte
        fnWinusbAlive = False

        If bDebugMode Then Return True
        ' Asks for information type 1 with a declared length of 1 into a 4-byte buffer (ReDim to
        ' index 3). Only the call's success flag is returned, so a device that no longer answers
        ' gives False. In debug mode the early Return True overrides the False set above.
        n_ident = 1
        ReDim arraget_size_of_buffer(3)
        Resultado_descriptor = usb_QueryDeviceInformation(1, n_ident, arraget_size_of_buffer)
        fnWinusbAlive = Resultado_descriptor
        Exit Function

    End Function
    ' Funciones multiproposito Control OUT y Control IN para comunicar con el host
    Public Function fnWinusb_ControlOut(ByVal comando As Byte, ByVal valor As UShort, ByVal indice As UShort, ByVal longitud As UShort, ByVal datos() As Byte) As Boolean

        Dim Resultado_off As Boolean
        Dim control_out As WINUSB_SETUP_PACKET
        Dim bytesleidos_length As Integer
        ' The working flag is checked before debug mode, so even in debug mode the call returns
        ' False while bJM128_Working is False.
        If Not bJM128_Working Then
            Return False
        End If
        If bDebugMode Then Return True
        ' &H40 is the standard USB request type for a host-to-device vendor request aimed at the
        ' device. comando becomes the request code.
        control_out.RequestType = &H40
        control_out.Request = comando
        control_out.Index = indice
        control_out.Length = longitud
        control_out.Value = valor

        ' longitud sets both the packet's Length and the buffer size. Success needs the call to
        ' succeed and the full count to move: longitud 0 passes with 0 bytes moved, while longitud
        ' 8 with 6 bytes moved returns False.
        Resultado_off = usb_ControlTransfer(control_out, datos, longitud, bytesleidos_length)
        fnWinusb_ControlOut = False
        If (longitud = bytesleidos_length And Resultado_off = True) Then

            fnWinusb_ControlOut = True
        End If


    End Function

    ''' <summary>
    ''' Takes indice before valor, the reverse of fnWinusb_ControlOut, and takes every argument as
    ''' Byte. After widening into the 16-bit fields, index and value therefore only reach 0 to 255,
    ''' and at most 255 bytes can be requested.
    ''' </summary>
    Public Function fnWinusb_ControlIn(ByVal comando As Byte, ByVal indice As Byte, ByVal valor As Byte, ByVal longitud As Byte, ByRef datos() As Byte) As Boolean

        Dim Resultado_off As Boolean
        Dim control_in As WINUSB_SETUP_PACKET
        Dim bytesleidos_length As Integer
        If Not bJM128_Working Then
            Return False
        End If
        If bDebugMode Then Return True
        ' &HC0 is the standard USB request type for a device-to-host vendor request, so the data
        ' stage flows into datos.
        control_in.RequestType = &HC0
        control_in.Request = comando
        control_in.Index = indice
        control_in.Length = longitud
        control_in.Value = valor

        Resultado_off = usb_ControlTransfer(control_in, datos, longitud, bytesleidos_length)
        fnWinusb_ControlIn = False
        ' As with Control OUT, a short transfer fails: asking for 4 bytes and receiving 2 returns
        ' False even when the call itself succeeded.
        If (longitud = bytesleidos_length And Resultado_off = True) Then

            fnWinusb_ControlIn = True
        End If
    End Function

End Module
