''' <summary>
''' Shared state and constants for the USB download code: the open device handle, bit-flag masks,
''' bmRequestType parts, descriptor type codes and sizes, and the Windows Sleep call.
''' </summary>
Module MyGlobal
	''' <summary>
	''' Device handle filled by ausb_dlopen in USBopen and passed to every later transfer and to
	''' USBclose.
	''' </summary>
	Public hUSB As Integer
	Public Const UU_MASK_NO As Short = 0
	Public Const UU_MASK_CLASS As Short = 1
	Public Const UU_MASK_SUBCLASS As Short = 2
	Public Const UU_MASK_VENDOR As Short = 4
	Public Const UU_MASK_PRODUCT As Short = 8
	Public Const UU_MASK_BCDDEVICE As Short = 16
	Public Const INVALID_HANDLE_VALUE As Short = -1
	Public Const MYUSB_TRANS_DIR_IN As Short = &H80S       '00h:OUT  80h:IN
	Public Const MYUSB_TRANS_DIR_OUT As Short = &H0S               '00h:OUT  80h:IN
	'bmRequestType
	Public Const MYUSB_TYPEOF_REQTYPE_STANDARD As Short = &H0S
	''' <summary>
	''' Type, recipient and direction values sit in separate bits, so adding them forms
	''' bmRequestType: vendor &amp;H40 + interface &amp;H1 + IN &amp;H80 gives &amp;HC1.
	''' </summary>
	Public Const MYUSB_TYPEOF_REQTYPE_CLASS As Short = &H20S
	Public Const MYUSB_TYPEOF_REQTYPE_VENDOR As Short = &H40S
	Public Const MYUSB_RECIPIENT_DEVICE As Short = &H0S
	Public Const MYUSB_RECIPIENT_INTERFACE As Short = &H1S
	Public Const MYUSB_RECIPIENT_ENDPOINT As Short = &H2S
	Public Const MYUSB_RECIPIENT_OTHER As Short = &H3S
	Public Const DESCRIPTOR_TYPE_DEVICE As Short = &H1S
	Public Const DESCRIPTOR_TYPE_CONFIGURATION As Short = &H2S
	Public Const DESCRIPTOR_TYPE_STRING As Short = &H3S
	Public Const DESCRIPTOR_TYPE_INTERFACE As Short = &H4S
	Public Const DESCRIPTOR_TYPE_ENDPOINT As Short = &H5S
	Public Const SIZE_OF_DEVDESCRIPTOR As Short = &H12S
	Public Const SIZE_OF_CONFIGDESCRIPTOR As Short = &H9S

	Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)
End Module
