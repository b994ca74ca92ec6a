''' <summary>
''' Declares the native entry points of ESecure_DLL.dll and adds a helper that turns their result
''' codes into readable text. The entry points cover PDF encryption, signing and verification,
''' generic file signing, counter-signing, verification, encryption and decryption, symmetric
''' encryption, FIR64 and XAdES signatures, a certificate store, licence and certificate validation,
''' initialisation, and signing of strings. Each entry point returns an Integer code, and MensajeDLL
''' maps that code to a "code - message" string. Entry points that produce text take a
''' caller-supplied Byte() buffer together with its size. Each _Simple variant leaves out the
''' options ini path and the certificate path and password that its full counterpart takes.
''' </summary>
Friend Module DLLImports
    '*** Callback
    Public Delegate Function ACallBack(ByVal in_Total As Long, ByVal in_Actual As Long) As Boolean
    ''' <summary>
    ''' ACallBackPDF takes a single Integer percentage, while ACallBack takes two Long values, which
    ''' are 64-bit in VB.NET, for a total and a current amount. Both delegate types are passed to
    ''' Inicializar. If the native side keeps these function pointers after that call, the caller
    ''' must hold references to the delegate instances so the garbage collector does not reclaim
    ''' them.
    ''' </summary>
    Public Delegate Function ACallBackPDF(ByVal in_Porcentaje As Integer) As Boolean

    '*** Functiones de configuracion
    Declare Function guarda_opciones Lib "ESecure_DLL.dll" (ByVal ruta_ini As String, ByVal in_comp_pdf As Boolean, ByVal in_mem_usar_streams As Boolean, ByVal in_alg_enc_pdf As Integer, ByVal in_meta_enc_pdf As Boolean, ByVal in_permisos_pdf As String, ByVal in_visiblesignpdf As Boolean, ByVal in_almacenpdf As Integer, ByVal in_vwoculto As Boolean, ByVal in_vwimprimir As Boolean, ByVal in_vwtimestamp As Boolean, ByVal in_vwnointeractuar As Boolean, ByVal in_vwnozoom As Boolean, ByVal in_vwbloqueado As Boolean, ByVal in_vwnorotar As Boolean, ByVal in_vwsololectura As Boolean, ByVal in_vwautotam As Boolean, ByVal in_vwautopos As Boolean, ByVal in_vwfirmacforms As Boolean, ByVal in_vwfirmaccoment As Boolean, ByVal in_vwautotamtexto As Boolean, ByVal in_vwanchura As Integer, ByVal in_vwaltura As Integer, ByVal in_vwizquierda As Integer, ByVal in_vwarriba As Integer, ByVal in_vwtamtitulo As Double, ByVal in_vwtamtsp As Double, ByVal in_vwtamtitulos As Double, ByVal in_vwtamtexto As Double, ByVal in_vwimagentipo As Integer, ByVal in_vwimagenruta As String, ByVal in_vwloctipo As Integer, ByVal in_vwlocv As Integer, ByVal in_usartsp As Boolean, ByVal in_usarntp As Boolean, ByVal in_firmartsp As Boolean, ByVal in_urltsp As String, ByVal in_urlntp As String, ByVal in_algtsp As Integer, ByVal in_errorestsp As Boolean, ByVal in_usarocsp As Boolean, ByVal in_firmarocsp As Boolean, ByVal in_auturlocsp As Boolean, ByVal in_urlocsp As String, ByVal in_rutacaocsp As String, ByVal in_rutafirmaocsp As String, ByVal in_opocsp As Integer, ByVal in_f_guardar_nombre As Boolean, ByVal in_f_guardar_hora As Boolean, ByVal in_f_incluir_certs As Boolean, ByVal in_f_asn1_vacio As Boolean, ByVal in_f_usar_pss As Boolean, ByVal in_f_tipofirma As Integer, ByVal in_f_alg As Integer, ByVal in_f_casn1_vacio As Boolean, ByVal in_f_usar_oaep As Boolean, ByVal in_f_calg As Integer, ByVal in_f_ctamllave As Integer) As Integer
    ''' <summary>
    ''' A Declare without an Ansi, Unicode or Auto modifier marshals strings as ANSI, so the
    ''' explicit LPStr attributes here and below match that default. Declarations without the
    ''' attribute send the same form. guarda_opciones above takes every option positionally, and
    ''' many neighbouring parameters share a type, so the compiler will not catch arguments passed
    ''' in the wrong order; this predefined variant needs only the ini path.
    ''' </summary>
    Declare Function guarda_opciones_predefinidas Lib "ESecure_DLL.dll" (<MarshalAs(UnmanagedType.LPStr)> ByVal ruta_ini As String) As Integer

    '*** Funciones de Cifrado PDF
    Declare Function Cifrar_Cert Lib "ESecure_DLL.dll" (ByVal ruta_ini_opciones As String, ByVal ruta_in_fichero As String, ByVal ruta_in_cert As String, ByVal pw_in_cert As String) As Integer
    ''' <summary>
    ''' Takes only the file path, so the certificate used must come from somewhere other than this
    ''' call's arguments.
    ''' </summary>
    Declare Function Cifrar_Cert_Simple Lib "ESecure_DLL.dll" (ByVal ruta_in_fichero As String) As Integer
    ''' <summary>
    ''' Password-based counterpart of Cifrar_Cert. MensajeDLL reports documents protected this way
    ''' as code 1, and certificate-encrypted documents as code 2.
    ''' </summary>
    Declare Function Cifrar_Sin_Cert Lib "ESecure_DLL.dll" (ByVal ruta_ini_opciones As String, ByVal ruta_in_fichero As String, ByVal pw_in_fichero As String) As Integer
    Declare Function Cifrar_Sin_Cert_Simple Lib "ESecure_DLL.dll" (ByVal ruta_in_fichero As String, ByVal pw_in_fichero As String) As Integer

    '*** Funciones de Firmado PDF
    Declare Function Firmar_Cert Lib "ESecure_DLL.dll" (<MarshalAs(UnmanagedType.LPStr)> ByVal ruta_ini_opciones As String, <MarshalAs(UnmanagedType.LPStr)> ByVal ruta_in_fichero As String, <MarshalAs(UnmanagedType.LPStr)> ByVal ruta_in_cert As String, <MarshalAs(UnmanagedType.LPStr)> ByVal pw_in_cert As String, <MarshalAs(UnmanagedType.LPStr)> ByVal in_autor As String, <MarshalAs(UnmanagedType.LPStr)> ByVal in_razon As String, <MarshalAs(UnmanagedType.LPStr)> ByVal in_contact As String, <MarshalAs(UnmanagedType.LPStr)> ByVal in_location As String, ByVal in_cifrar As Integer, <MarshalAs(UnmanagedType.LPStr)> ByVal in_cifrar_pw As String, ByVal in_certificar As Boolean) As Integer
    ''' <summary>
    ''' Boolean parameters in these declarations marshal by default as a 4-byte Win32 BOOL.
    ''' in_cifrar is an Integer rather than a flag, and in_cifrar_pw travels with it.
    ''' </summary>
    Declare Function Firmar_Cert_Simple Lib "ESecure_DLL.dll" (ByVal ruta_in_fichero As String, ByVal in_autor As String, ByVal in_razon As String, ByVal in_contact As String, ByVal in_location As String, ByVal in_cifrar As Integer, ByVal in_cifrar_pw As String, ByVal in_certificar As Boolean) As Integer

    '*** Funciones de Verificación PDF
    Declare Function Verificar Lib "ESecure_DLL.dll" (<MarshalAs(UnmanagedType.LPStr)> ByVal ruta_ini_opciones As String, <MarshalAs(UnmanagedType.LPStr)> ByVal ruta_in_fichero As String, <MarshalAs(UnmanagedType.LPStr)> ByVal ruta_in_cert As String, <MarshalAs(UnmanagedType.LPStr)> ByVal pw_in_cert As String, <MarshalAs(UnmanagedType.LPStr)> ByVal pw_in_pdf As String, ByVal salida As Byte(), ByVal tam_salida As Integer) As Integer
    ''' <summary>
    ''' A ByVal Byte() is marshalled as a pointer to the array's first element, so bytes the native
    ''' side writes land directly in the managed array. Pass the array's real length as tam_salida;
    ''' the caller then converts the filled bytes to text itself.
    ''' </summary>
    Declare Function Verificar_Simple Lib "ESecure_DLL.dll" (ByVal ruta_in_fichero As String, ByVal pw_in_pdf As String, ByVal salida As Byte(), ByVal tam_salida As Integer) As Integer

    '*** Funciones de Firmado
    Declare Function A_Firmar Lib "ESecure_DLL.dll" (<MarshalAs(UnmanagedType.LPStr)> ByVal ruta_ini_opciones As String, <MarshalAs(UnmanagedType.LPStr)> ByVal ruta_in_fichero As String, <MarshalAs(UnmanagedType.LPStr)> ByVal ruta_out_fichero As String, <MarshalAs(UnmanagedType.LPStr)> ByVal ruta_in_cert As String, <MarshalAs(UnmanagedType.LPStr)> ByVal Password_in_cert As String, ByVal firma_separada As Boolean, <MarshalAs(UnmanagedType.LPStr)> ByVal ruta_in_fichero_Separado As String, ByVal contrafirma As Boolean) As Integer
    ''' <summary>
    ''' When firma_separada is True, ruta_in_fichero_Separado names the separate file. MensajeDLL
    ''' reports code -200 when that file is not found.
    ''' </summary>
    Declare Function A_Firmar_Simple Lib "ESecure_DLL.dll" (ByVal ruta_in_fichero As String, ByVal ruta_out_fichero As String, ByVal firma_separada As Boolean, ByVal ruta_in_fichero_Separado As String, ByVal contrafirma As Boolean) As Integer

    '*** Funciones de Contrafirma
    Declare Function A_ContraFirmar Lib "ESecure_DLL.dll" (ByVal ruta_ini_opciones As String, ByVal ruta_in_fichero As String, ByVal ruta_out_fichero As String, ByVal ruta_in_cert As String, ByVal pw_in_cert As String) As Integer
    ''' <summary>
    ''' Counter-signs an already signed input file into ruta_out_fichero. MensajeDLL reports an
    ''' invalid counter-signature as code -8210.
    ''' </summary>
    Declare Function A_ContraFirmar_Simple Lib "ESecure_DLL.dll" (ByVal ruta_in_fichero As String, ByVal ruta_out_fichero As String) As Integer

    '*** Funciones de Verificación
    Declare Function A_PreVerificar_Separado Lib "ESecure_DLL.dll" (ByVal ruta_in_fichero As String) As Integer
    ''' <summary>
    ''' Unlike the separate-file variants, this one also takes an output path and the hacer_ex flag,
    ''' along with the text buffer.
    ''' </summary>
    Declare Function A_Verificar Lib "ESecure_DLL.dll" (ByVal ruta_ini_opciones As String, ByVal ruta_in_fichero As String, ByVal ruta_out_fichero As String, ByVal ruta_in_cert As String, ByVal pw_in_cert As String, ByVal hacer_ex As Boolean, ByVal salida() As Byte, ByVal tam_salida As Integer) As Integer
    Declare Function A_Verificar_Simple Lib "ESecure_DLL.dll" (ByVal ruta_in_fichero As String, ByVal ruta_out_fichero As String, ByVal hacer_ex As Boolean, ByVal salida() As Byte, ByVal tam_salida As Integer) As Integer
    ''' <summary>
    ''' Separate-signature verification needs both the signature file and ruta_fichero_orig. Code
    ''' -231 means an invalid signature, and -232 means a valid signature whose references do not
    ''' match.
    ''' </summary>
    Declare Function A_Verificar_Separado Lib "ESecure_DLL.dll" (<MarshalAs(UnmanagedType.LPStr)> ByVal ruta_ini_opciones As String, <MarshalAs(UnmanagedType.LPStr)> ByVal ruta_in_fichero As String, <MarshalAs(UnmanagedType.LPStr)> ByVal ruta_fichero_orig As String, <MarshalAs(UnmanagedType.LPStr)> ByVal ruta_in_cert As String, <MarshalAs(UnmanagedType.LPStr)> ByVal pw_in_cert As String, ByVal salida() As Byte, ByVal tam_salida As Integer) As Integer
    Declare Function A_Verificar_Separado_Simple Lib "ESecure_DLL.dll" (ByVal ruta_in_fichero As String, ByVal ruta_fichero_orig As String, ByVal salida() As Byte, ByVal tam_salida As Integer) As Integer

    '*** Funciones de Cifrado
    Declare Function A_Cifrar Lib "ESecure_DLL.dll" (ByVal ruta_ini_opciones As String, ByVal ruta_in_fichero As String, ByVal ruta_out_fichero As String, ByVal ruta_in_cert As String, ByVal pw_in_cert As String) As Integer
    ''' <summary>
    ''' Shares A_Firmar_Simple's input and output path shape but has no signing flags.
    ''' </summary>
    Declare Function A_Cifrar_Simple Lib "ESecure_DLL.dll" (ByVal ruta_in_fichero As String, ByVal ruta_out_fichero As String) As Integer

    '*** Funciones de DesCifrado
    Declare Function A_DesCifrar Lib "ESecure_DLL.dll" (ByVal ruta_ini_opciones As String, ByVal ruta_in_fichero As String, ByVal ruta_out_fichero As String, ByVal ruta_in_cert As String, ByVal pw_in_cert As String) As Integer
    ''' <summary>
    ''' Mirror of A_Cifrar_Simple, taking an input path and an output path.
    ''' </summary>
    Declare Function A_DesCifrar_Simple Lib "ESecure_DLL.dll" (ByVal ruta_in_fichero As String, ByVal ruta_out_fichero As String) As Integer

    '*** Funciones de Encriptado / Desencriptado Simetrico
    Declare Function A_Dencriptar Lib "ESecure_DLL.dll" (ByVal ruta_in_fichero As String, ByVal ruta_out_fichero As String, ByVal llave As String, ByVal encriptar As Boolean) As Integer

    '*** Funciones de Firma FIR64
    Declare Function A_Firmar_FIR64 Lib "ESecure_DLL.dll" (ByVal ruta_ini_opciones As String, ByVal ruta_in_fichero As String, ByVal ruta_out_fichero As String, ByVal ruta_in_cert As String, ByVal pw_in_cert As String) As Integer
    ''' <summary>
    ''' The FIR64 functions repeat the parameter shapes of A_Firmar, A_Verificar and
    ''' A_PreVerificar_Separado for this signature type.
    ''' </summary>
    Declare Function A_Firmar_FIR64_Simple Lib "ESecure_DLL.dll" (ByVal ruta_in_fichero As String, ByVal ruta_out_fichero As String) As Integer
    Declare Function A_Verificar_FIR64 Lib "ESecure_DLL.dll" (ByVal ruta_ini_opciones As String, ByVal ruta_in_fichero As String, ByVal ruta_out_fichero As String, ByVal ruta_in_cert As String, ByVal pw_in_cert As String, ByVal hacer_ex As Boolean, ByVal salida() As Byte, ByVal tam_salida As Integer) As Integer
    ''' <summary>
    ''' Same buffer rules as the other verification calls: pass the array and its length.
    ''' </summary>
    Declare Function A_Verificar_FIR64_Simple Lib "ESecure_DLL.dll" (ByVal ruta_in_fichero As String, ByVal ruta_out_fichero As String, ByVal hacer_ex As Boolean, ByVal salida() As Byte, ByVal tam_salida As Integer) As Integer
    ''' <summary>
    ''' Like A_PreVerificar_Separado, this takes only the input path and returns just a code.
    ''' </summary>
    Declare Function A_PreVerificar_FIR64 Lib "ESecure_DLL.dll" (ByVal ruta_in_fichero As String) As Integer

    '*** Funciones de Almacen
    Declare Function Almacen_Anadir_Cert Lib "ESecure_DLL.dll" (ByVal ruta_in_cert As String, ByVal pw_in_cert As String) As Integer
    ''' <summary>
    ''' Store entries are addressed by an Integer index. Almacen_Cuenta_Cert reports how many
    ''' entries exist, so check an index against that count before passing it to the removal, name,
    ''' SHA1 or validation calls.
    ''' </summary>
    Declare Function Almacen_Quitar_Cert Lib "ESecure_DLL.dll" (ByVal indice As Integer) As Integer
    Declare Function Almacen_Cuenta_Cert Lib "ESecure_DLL.dll" () As Integer
    ''' <summary>
    ''' Adds to the store through CryptoAPI rather than from a file path. The title and subtitle
    ''' strings are passed in, in_anadir_chain is a flag, and in_tipo selects a kind.
    ''' </summary>
    Declare Function Almacen_Anadir_CryptoAPI Lib "ESecure_DLL.dll" (ByVal in_titulo As String, ByVal in_subtitulo As String, ByVal in_anadir_chain As Boolean, ByVal in_tipo As Integer) As Integer
    ''' <summary>
    ''' Writes the name of the entry at Indice into the caller's buffer, bounded by tam_salida.
    ''' </summary>
    Declare Function Almacen_Coger_Nombre Lib "ESecure_DLL.dll" (ByVal Indice As Integer, ByVal salida() As Byte, ByVal tam_salida As Integer) As Integer
    ''' <summary>
    ''' Same buffer contract as Almacen_Coger_Nombre, but for the entry's SHA1 value.
    ''' </summary>
    Declare Function Almacen_Coger_SHA1 Lib "ESecure_DLL.dll" (ByVal Indice As Integer, ByVal salida() As Byte, ByVal tam_salida As Integer) As Integer
    ''' <summary>
    ''' Validates one store entry by index. Chain and certificate failures come back as codes in the
    ''' -21 to -28 range, which MensajeDLL describes.
    ''' </summary>
    Declare Function Validar_Almacen Lib "ESecure_DLL.dll" (ByVal Indice_Cert As Integer, ByVal salida() As Byte, ByVal tam_salida As Integer) As Integer

    '*** Función de Firma XAdES
    Declare Function A_Firmar_XML Lib "ESecure_DLL.dll" (<MarshalAs(UnmanagedType.LPStr)> ByVal ruta_ini_opciones As String, <MarshalAs(UnmanagedType.LPStr)> ByVal ruta_in_fichero As String, <MarshalAs(UnmanagedType.LPStr)> ByVal ruta_out_fichero As String, <MarshalAs(UnmanagedType.LPStr)> ByVal ruta_in_cert As String, <MarshalAs(UnmanagedType.LPStr)> ByVal pw_in_cert As String) As Integer

    '*** Función de Verificación XAdES
    Declare Function A_Verificar_XML Lib "ESecure_DLL.dll" (<MarshalAs(UnmanagedType.LPStr)> ByVal ruta_ini_opciones As String, <MarshalAs(UnmanagedType.LPStr)> ByVal ruta_in_fichero As String, <MarshalAs(UnmanagedType.LPStr)> ByVal ruta_in_cert As String, <MarshalAs(UnmanagedType.LPStr)> ByVal pw_in_cert As String, ByVal salida() As Byte, ByVal tam_salida As Integer) As Integer

    '*** Funciones Simples XAdES
    Declare Function A_Firmar_XML_Simple Lib "ESecure_DLL.dll" (ByVal ruta_in_fichero As String, ByVal ruta_out_fichero As String) As Integer
    ''' <summary>
    ''' XAdES verification writes text into the supplied buffer. Codes -1111, -1112 and -1113 cover
    ''' an XML that fails to load, an XML with no signatures, and a first signature that cannot be
    ''' loaded.
    ''' </summary>
    Declare Function A_Verificar_XML_Simple Lib "ESecure_DLL.dll" (ByVal ruta_in_fichero As String, ByVal salida() As Byte, ByVal tam_salida As Integer) As Integer

    '*** Funciones de Inicialización
    Declare Function Inicializar Lib "ESecure_DLL.dll" (ByVal licencia As String, ByVal ruta_licencia_sec As String, ByVal ruta_ini As String, ByVal x As ACallBack, ByVal y As ACallBackPDF) As Integer
    ''' <summary>
    ''' Takes only an ini path, whereas Inicializar also takes the licence values and both
    ''' callbacks.
    ''' </summary>
    Declare Function Inicializar_INI Lib "ESecure_DLL.dll" (<MarshalAs(UnmanagedType.LPStr)> ByVal ruta_ini As String) As Integer

    '*** Funciones de Licencia
    Declare Function LCoger_ID Lib "ESecure_DLL.dll" (ByVal salida() As Byte, ByVal tam_salida As Integer) As Integer

    '*** Funciones de Validación Certificados
    Declare Function Validar Lib "ESecure_DLL.dll" (ByVal ruta_ini_opciones As String, ByVal ruta_in_pfx As String, ByVal pw_in_pfx As String, ByVal salida() As Byte, ByVal tam_salida As Integer) As Integer

    '*** Funciones de Encriptado / Desencriptado mediante llave simetrica
    Declare Function Dencriptar Lib "ESecure_DLL.dll" (ByVal entrada As String, ByVal llave As String, ByVal encriptar As Boolean, ByVal salida() As Byte, ByVal tam_salida As Integer) As Integer

    '*** Funciones de Firmado XML Strings
    Declare Function A_Firmar_Str Lib "ESecure_DLL.dll" (ByVal ruta_ini_opciones As String, ByVal in_string As String, ByVal ruta_in_cert As String, ByVal pw_in_cert As String, ByVal firma_separada As Boolean, ByVal in_string_separado As String, ByVal contrafirmar As Boolean, ByVal salida_string As Byte(), ByVal tam_salida_string As Integer) As Integer
    ''' <summary>
    ''' Both the signed input and the separate input are passed as strings here. The result comes
    ''' back in salida_string, so that array and its length have to be supplied together, as with
    ''' the file-based calls.
    ''' </summary>
    Declare Function A_Firmar_Simple_Str Lib "ESecure_DLL.dll" (ByVal in_string As String, ByVal firma_separada As Boolean, ByVal in_string_separado As String, ByVal contrafirmar As Boolean, ByVal salida_string As Byte(), ByVal tam_salida_string As Integer) As Integer

    '*** Funcion Mensaje DLL
    Public Function MensajeDLL(ByVal nRes As Integer) As String
        Dim nResMensaje As String
        ' The prefix is added before the match, so the raw code still appears even when the code
        ' is unknown.
        nResMensaje = nRes.ToString & " - "
        Select Case nRes
            ' The non-negative codes describe the state of a document rather than an error: 1
            ' means password-encrypted, 2 certificate-encrypted, 4 signed, and 5 neither. Code 3
            ' has no case and falls through to Case Else.
            Case 0
                nResMensaje = nResMensaje & "Todo correcto"
            Case 1
                nResMensaje = nResMensaje & "Documento cifrado con contraseña"
            Case 2
                nResMensaje = nResMensaje & "Documento cifrado con certificados"
            Case 4
                nResMensaje = nResMensaje & "Documento firmado"
            Case 5
                nResMensaje = nResMensaje & "Documento ni firmado ni encriptado"
            ' -1 covers both an invalid signature and a general error, so the text cannot tell
            ' those two apart.
            Case -1
                nResMensaje = nResMensaje & "Firma inválida o Error general"


                '*** Funciones de Firmado
            Case -8203
                nResMensaje = nResMensaje & "No hay datos firmados"
            Case -8204
                nResMensaje = nResMensaje & "Firma inválida. Posible corrupción del fichero"
            Case -8205
                nResMensaje = nResMensaje & "Hash de firma inválida. Posible falsificación del fichero"
            Case -8206
                nResMensaje = nResMensaje & "Error interno al firmar"
            Case -8208
                nResMensaje = nResMensaje & "MAC de firma inválida. Posible falsificación del fichero"
            Case -8209
                nResMensaje = nResMensaje & "Firma no soportada"
            Case -8210
                nResMensaje = nResMensaje & "Contrafirma no válida"
            Case -8211
                nResMensaje = nResMensaje & "No se puede obtener el Hash de la firma"
            Case -8212
                nResMensaje = nResMensaje & "El Hash de la firma se ha obtenido con un algoritmo no soportado"
            Case -8214
                nResMensaje = nResMensaje & "Verificación general fallada"


                '*** Funciones de Desciframos
            Case -5
                nResMensaje = nResMensaje & "Error al cargar opciones"
            Case -6
                nResMensaje = nResMensaje & "No se puede descifrar el archivo PDF"

                '*** Otros errores
            Case -592
                nResMensaje = nResMensaje & "Error general"


                '*** Funciones de firma separada
            Case -200
                nResMensaje = nResMensaje & "Fichero separado necesario para la firma no econtrado"
            Case -231
                nResMensaje = nResMensaje & "Firma inválida"
            Case -232
                nResMensaje = nResMensaje & "Firma válida pero referencias inválidas"

                '*** Funciones de Certificado
            Case -4
                nResMensaje = nResMensaje & "Error desconocido al guardar el certificado"
            Case -10
                nResMensaje = nResMensaje & "No existe el certificado"
            Case -11
                nResMensaje = nResMensaje & "El certificado posee un uso de llave no diseñado para el que se quiere realizar"
            Case -21
                nResMensaje = nResMensaje & "PKCS#12 erróneo"
            Case -22
                nResMensaje = nResMensaje & "Cadena correcta pero incompleta"
            Case -23
                nResMensaje = nResMensaje & "Validez de cadena incorrecta (inválida)"
            Case -24
                nResMensaje = nResMensaje & "Validez de cadena incorrecta (error de almacén)"
            Case -25
                nResMensaje = nResMensaje & "Validez de cadena incorrecta (error desconocido)"
            Case -26
                nResMensaje = nResMensaje & "Comprobación de validez CA errónea"
            Case -27
                nResMensaje = nResMensaje & "No existe entidad de autenticación disponible"
            Case -28
                nResMensaje = nResMensaje & "Cerificado no válido"
            Case -7948
                nResMensaje = nResMensaje & "Error interno"
            Case -7955
                nResMensaje = nResMensaje & "Contraseña no válida"

                '*** Función de Firmado XML
            Case -2
                nResMensaje = nResMensaje & "Firma válida pero referencias inválidas (se ha cambiado el contenido del XML)"
                nResMensaje = nResMensaje & vbNewLine
                nResMensaje = nResMensaje & "Error al guardar XML (posiblemente alguna opción XAdES no es correcta)"
            Case -3
                nResMensaje = nResMensaje & "Error al guardar XML (posiblemente alguna opción XAdES no es correcta)"

                '*** Función de Verificar XML
            Case -1111
                nResMensaje = nResMensaje & "Error al carga XML"
            Case -1112
                nResMensaje = nResMensaje & "El XML a verificar no contiene firmas"
            Case -1113
                nResMensaje = nResMensaje & "Imposible cargar la primera firma del XML (firma inválida o corrupta)"
            ' Any value without a case, for example 3 or -7, gives that value, then " - ", then
            ' the undefined-code text.
            Case Else
                nResMensaje = nResMensaje & "Codigo no definido / Error desconcido"
        End Select
        ' Always returns a non-empty string, because the code prefix is written before any case is
        ' matched.
        Return nResMensaje
    End Function
End Module
