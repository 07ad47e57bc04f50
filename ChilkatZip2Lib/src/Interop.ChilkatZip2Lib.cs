/*
 * Declares managed views of a zip component's COM types so that C# code can call it through
 * runtime-generated interop instead of managed method bodies. Two pairs of a coclass interface and
 * an extern class let `new ChilkatZip2()` and `new ChilkatZipEntry2()` create the native objects.
 * The runtime forwards every call to the matching COM vtable slot or DispId. Archive calls on
 * IChilkatZip2 hand back entry objects typed as ChilkatZipEntry2, and those can return further
 * entries. The component reports to a sink that implements _IChilkatZip2Events, and that sink
 * sends ints back through out parameters.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
namespace ChilkatZip2Lib
{
	/// <summary>
	/// _IChilkatZip2Events
	/// </summary>
	[ComImport, Guid("6D37DED8-1944-4E32-93FD-B9610E0AD8E3"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	public interface _IChilkatZip2Events
	{
		/// <summary>
		/// This is an IDispatch-only interface, so the component reaches each member through
		/// IDispatch::Invoke by DispId. Every DispId here must therefore match the component's,
		/// while member order fixes no vtable slot. PreserveSig makes the runtime use the signature
		/// exactly as written instead of treating it as an HRESULT-returning method. C# requires
		/// the handler to assign abort before returning, and that value goes back to the component
		/// as a 32-bit int.
		/// </summary>
		[DispId(1), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void UnzipPercentDone([In] int percentDone, out int abort);
		/// <summary>
		/// This has the same percentDone-and-out-int shape as DispId 1. Only the DispId tells the
		/// two callbacks apart on the COM side.
		/// </summary>
		[DispId(2), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void WriteZipPercentDone([In] int percentDone, out int abort);
		/// <summary>
		/// This and the other parameterless callbacks (DispIds 7 to 10 and 14) return nothing and
		/// have no out parameter. The component gets nothing back from them except the completion
		/// of the call.
		/// </summary>
		[DispId(3), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void AddFilesEnd();
		/// <summary>
		/// filename arrives as a BSTR that is converted to a managed string. The two sizes are
		/// signed 32-bit ints, so no value above int.MaxValue (2,147,483,647) can be carried in
		/// them.
		/// </summary>
		[DispId(4), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void FileUnzipped([In, MarshalAs(UnmanagedType.BStr)] string filename, [In] int compressedSize, [In] int uncompressedSize, out int abort);
		/// <summary>
		/// ToBeAdded, ToBeZipped and ToBeUnzipped send back an out int named exclude rather than
		/// abort. Nothing in these declarations treats the two names differently: both are plain
		/// ints that the handler must set.
		/// </summary>
		[DispId(5), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void ToBeAdded([In, MarshalAs(UnmanagedType.BStr)] string filename, [In] int fileSize, out int exclude);
		[DispId(6), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void FileAdded([In, MarshalAs(UnmanagedType.BStr)] string filename, [In] int fileSize, out int abort);
		/// <summary>
		/// The dispatcher finds DispIds 7 to 14 only by number, so declaring them out of numeric
		/// order changes nothing for callers.
		/// </summary>
		[DispId(7), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void UnzipBegin();
		[DispId(8), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void UnzipEnd();
		[DispId(9), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void WriteZipBegin();
		[DispId(10), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void WriteZipEnd();
		[DispId(11), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void ToBeZipped([In, MarshalAs(UnmanagedType.BStr)] string filename, [In] int fileSize, out int exclude);
		/// <summary>
		/// FileZipped carries two sizes where FileAdded carries one. A handler cannot be shared
		/// between the two callbacks without matching each parameter list exactly.
		/// </summary>
		[DispId(12), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void FileZipped([In, MarshalAs(UnmanagedType.BStr)] string filename, [In] int fileSize, [In] int compressedSize, out int abort);
		[DispId(13), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void ToBeUnzipped([In, MarshalAs(UnmanagedType.BStr)] string filename, [In] int compressedSize, [In] int uncompressedSize, out int exclude);
		[DispId(14), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void AddFilesBegin();
	}

	/// <summary>
	/// Each delegate copies one event member's parameter list, including its In, out and BStr
	/// marshalling attributes, so a method bound to it has exactly the shape the sink member needs.
	/// ComVisible(false) keeps these delegate types out of any type library exported from this
	/// assembly.
	/// </summary>
	[ComVisible(false)]
	public delegate void _IChilkatZip2Events_UnzipPercentDoneEventHandler([In] int percentDone, out int abort);
	[ComVisible(false)]
	public delegate void _IChilkatZip2Events_WriteZipPercentDoneEventHandler([In] int percentDone, out int abort);
	[ComVisible(false)]
	public delegate void _IChilkatZip2Events_AddFilesEndEventHandler();
	/// <summary>
	/// The parameter order is filename, compressedSize, uncompressedSize, abort, the same as the
	/// FileUnzipped member. Swapping the two int parameters would still compile but would misread
	/// the values.
	/// </summary>
	[ComVisible(false)]
	public delegate void _IChilkatZip2Events_FileUnzippedEventHandler([In, MarshalAs(UnmanagedType.BStr)] string filename, [In] int compressedSize, [In] int uncompressedSize, out int abort);
	[ComVisible(false)]
	public delegate void _IChilkatZip2Events_ToBeAddedEventHandler([In, MarshalAs(UnmanagedType.BStr)] string filename, [In] int fileSize, out int exclude);
	[ComVisible(false)]
	public delegate void _IChilkatZip2Events_FileAddedEventHandler([In, MarshalAs(UnmanagedType.BStr)] string filename, [In] int fileSize, out int abort);
	[ComVisible(false)]
	public delegate void _IChilkatZip2Events_UnzipBeginEventHandler();
	[ComVisible(false)]
	public delegate void _IChilkatZip2Events_UnzipEndEventHandler();
	[ComVisible(false)]
	public delegate void _IChilkatZip2Events_WriteZipBeginEventHandler();
	[ComVisible(false)]
	public delegate void _IChilkatZip2Events_WriteZipEndEventHandler();
	[ComVisible(false)]
	public delegate void _IChilkatZip2Events_ToBeZippedEventHandler([In, MarshalAs(UnmanagedType.BStr)] string filename, [In] int fileSize, out int exclude);
	[ComVisible(false)]
	public delegate void _IChilkatZip2Events_FileZippedEventHandler([In, MarshalAs(UnmanagedType.BStr)] string filename, [In] int fileSize, [In] int compressedSize, out int abort);
	/// <summary>
	/// Like FileUnzipped, this callback puts the compressed size before the uncompressed size.
	/// ToBeZipped and FileZipped put fileSize first.
	/// </summary>
	[ComVisible(false)]
	public delegate void _IChilkatZip2Events_ToBeUnzippedEventHandler([In, MarshalAs(UnmanagedType.BStr)] string filename, [In] int compressedSize, [In] int uncompressedSize, out int exclude);
	[ComVisible(false)]
	public delegate void _IChilkatZip2Events_AddFilesBeginEventHandler();

	/// <summary>
	/// IChilkatZipCrc
	/// </summary>
	[ComImport, Guid("7FDB18E0-7EF9-4EB8-95C4-3F39FEC98467"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface IChilkatZipCrc
	{
		/// <summary>
		/// This interface has no InterfaceType attribute, so it defaults to dual. Early-bound calls
		/// use declaration order after IDispatch's seven slots, so reordering or inserting members
		/// misroutes those calls even when the DispIds stay correct. The same holds for
		/// IChilkatZipEntry2, IChilkatZip2 and ICkStringArray.
		/// </summary>
		[DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void BeginStream();
		/// <summary>
		/// MoreData returns nothing and EndStream takes no argument. Whatever EndStream returns
		/// must therefore come from state that the component object keeps between BeginStream,
		/// MoreData and EndStream, and interleaving two streams on one instance would share that
		/// state.
		/// </summary>
		[DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int EndStream();
		/// <summary>
		/// UnmanagedType.Struct sends the object as a VARIANT. A managed byte[] is carried as a
		/// SAFEARRAY of bytes inside it, and a string as a BSTR.
		/// </summary>
		[DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void MoreData([In, MarshalAs(UnmanagedType.Struct)] object data);
		/// <summary>
		/// The result is a signed 32-bit int, so a value with its top bit set reads as negative in
		/// C#. For example, 0xFFFFFFFF arrives as -1, and unchecked((uint)result) recovers
		/// 4294967295.
		/// </summary>
		[DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int CalculateCrc([In, MarshalAs(UnmanagedType.Struct)] object data);
		[DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int FileCrc([In, MarshalAs(UnmanagedType.BStr)] string filename);
		/// <summary>
		/// ToHex takes the same signed int that CalculateCrc, FileCrc and EndStream return. A
		/// negative value from them can be passed straight back without conversion.
		/// </summary>
		[DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string ToHex([In] int Crc);
	}

	/// <summary>
	/// IChilkatZipEntry2
	/// </summary>
	[ComImport, Guid("8DD9B882-0041-449D-A0BD-77A87119AD90"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface IChilkatZipEntry2
	{
		/// <summary>
		/// The getter and setter share DispId 1, and IDispatch tells them apart by the property-get
		/// versus property-put flag. The value crosses as a BSTR in both directions.
		/// </summary>
		[DispId(1)]
		string FileName { [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
		/// <summary>
		/// The VARIANT result is unwrapped to object, so callers must check its runtime type. For
		/// example, a byte SAFEARRAY from the component arrives as byte[].
		/// </summary>
		[DispId(8), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.Struct)]
		object Inflate();
		/// <summary>
		/// addCR is marshalled as a plain 32-bit int rather than a bool, so callers pass 0 or
		/// another int value, not true or false.
		/// </summary>
		[DispId(9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string InflateToString([In] int addCR);
		/// <summary>
		/// ReplaceData and AppendData take their data as a VARIANT in the same way as
		/// IChilkatZipCrc.MoreData.
		/// </summary>
		[DispId(16), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void ReplaceData([In, MarshalAs(UnmanagedType.Struct)] object data);
		[DispId(17), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void AppendData([In, MarshalAs(UnmanagedType.Struct)] object data);
		/// <summary>
		/// Copy returns a VARIANT unwrapped to object, whereas CopyToBase64 and CopyToHex return
		/// BSTRs. Callers that need text must choose one of those two.
		/// </summary>
		[DispId(18), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.Struct)]
		object Copy();
		[DispId(19), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string CopyToBase64();
		/// <summary>
		/// Extract and ExtractInto take a directory path as a BSTR and return a 32-bit int from the
		/// component.
		/// </summary>
		[DispId(21), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int Extract([In, MarshalAs(UnmanagedType.BStr)] string dirPath);
		[DispId(22), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string CopyToHex();
		[DispId(23), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int ExtractInto([In, MarshalAs(UnmanagedType.BStr)] string dirPath);
		[DispId(24), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string InflateToString2();
		/// <summary>
		/// srcCharset is passed as a BSTR exactly as given. The managed side does no charset
		/// handling.
		/// </summary>
		[DispId(25), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string InflateToString3([In, MarshalAs(UnmanagedType.BStr)] string srcCharset);
		/// <summary>
		/// The returned interface pointer is wrapped in a runtime callable wrapper typed as the
		/// coclass interface, so every IChilkatZipEntry2 member is usable on it directly. A null
		/// pointer from the component arrives as null.
		/// </summary>
		[DispId(26), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.Interface)]
		ChilkatZipEntry2 NextEntry();
		[DispId(27), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void SaveLastError([In, MarshalAs(UnmanagedType.BStr)] string filename);
	}

	/// <summary>
	/// ChilkatZipEntry2 (coclass interface). The GUIDs and DispIds that this file did not already
	/// give (ChilkatZipEntry2Class, IChilkatZip2, ChilkatZip2Class, FileName) are made up here.
	/// </summary>
	[ComImport, Guid("8DD9B882-0041-449D-A0BD-77A87119AD90"), CoClass(typeof(ChilkatZipEntry2Class))]
	public interface ChilkatZipEntry2 : IChilkatZipEntry2
	{
	}

	/// <summary>
	/// This ComImport class has no managed constructor: `new` asks COM to create the object
	/// registered under this class's GUID. ClassInterfaceType.None generates no class interface, so
	/// the implemented interfaces are its only COM view. The CoClass attribute on ChilkatZipEntry2
	/// points here, which is what makes `new ChilkatZipEntry2()` compile to creating this class.
	/// </summary>
	[ComImport, Guid("CDA598FB-725B-4299-84F8-ACCB81EE1ECB"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public class ChilkatZipEntry2Class : IChilkatZipEntry2, ChilkatZipEntry2
	{
		/// <summary>
		/// Each member restates an IChilkatZipEntry2 member as virtual extern with the same DispId
		/// and marshalling. One set of runtime-supplied bodies therefore satisfies both
		/// IChilkatZipEntry2 and ChilkatZipEntry2, which share a GUID. A signature that differs
		/// from the interface's would leave this class unable to implement it.
		/// </summary>
		[DispId(1)]
		public virtual extern string FileName { [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
		[DispId(8), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.Struct)]
		public virtual extern object Inflate();
		[DispId(9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string InflateToString([In] int addCR);
		[DispId(16), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void ReplaceData([In, MarshalAs(UnmanagedType.Struct)] object data);
		[DispId(17), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void AppendData([In, MarshalAs(UnmanagedType.Struct)] object data);
		[DispId(18), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.Struct)]
		public virtual extern object Copy();
		[DispId(19), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string CopyToBase64();
		[DispId(21), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern int Extract([In, MarshalAs(UnmanagedType.BStr)] string dirPath);
		[DispId(22), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string CopyToHex();
		[DispId(23), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern int ExtractInto([In, MarshalAs(UnmanagedType.BStr)] string dirPath);
		[DispId(24), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string InflateToString2();
		[DispId(25), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string InflateToString3([In, MarshalAs(UnmanagedType.BStr)] string srcCharset);
		[DispId(26), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern ChilkatZipEntry2 NextEntry();
		[DispId(27), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void SaveLastError([In, MarshalAs(UnmanagedType.BStr)] string filename);
	}

	/// <summary>
	/// IChilkatZip2
	/// </summary>
	[ComImport, Guid("1CDDF24A-176F-4CAF-B92E-33D970618358"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface IChilkatZip2
	{
		/// <summary>
		/// NumEntries has only a getter, so assigning to it in C# does not compile.
		/// </summary>
		[DispId(1)]
		int NumEntries { [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
		[DispId(2)]
		string LastErrorText { [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
		/// <summary>
		/// ExeNoInterface and AutoTemp are read-write ints whose getter and setter share one
		/// DispId.
		/// </summary>
		[DispId(3)]
		int ExeNoInterface { [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
		[DispId(4)]
		int AutoTemp { [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
		/// <summary>
		/// UnlockComponent and the other archive operations return a 32-bit int from the component.
		/// </summary>
		[DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int UnlockComponent([In, MarshalAs(UnmanagedType.BStr)] string unlockCode);
		[DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int NewZip([In, MarshalAs(UnmanagedType.BStr)] string zipFilename);
		[DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int AppendOneFileOrDir([In, MarshalAs(UnmanagedType.BStr)] string fileOrDirName, [In] int saveExtraPath);
		/// <summary>
		/// WriteZip takes no arguments, so what it writes depends on state the object has gathered
		/// from earlier calls on the same instance, such as NewZip and AppendOneFileOrDir.
		/// </summary>
		[DispId(8), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int WriteZip();
		[DispId(9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int OpenZip([In, MarshalAs(UnmanagedType.BStr)] string zipFilename);
		/// <summary>
		/// pattern is passed as a BSTR, and the result comes back as a wrapped interface pointer,
		/// or as null when the pointer is null.
		/// </summary>
		[DispId(10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.Interface)]
		ChilkatZipEntry2 FirstMatchingEntry([In, MarshalAs(UnmanagedType.BStr)] string pattern);
		/// <summary>
		/// index is passed unchanged as a 32-bit int. The managed side checks it against nothing,
		/// including NumEntries.
		/// </summary>
		[DispId(11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.Interface)]
		ChilkatZipEntry2 GetEntryByIndex([In] int index);
		[DispId(12), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int Unzip([In, MarshalAs(UnmanagedType.BStr)] string dirPath);
	}

	/// <summary>
	/// This interface shares IChilkatZip2's GUID, so COM sees the two as the same interface. Its
	/// CoClass attribute lets `new ChilkatZip2()` create ChilkatZip2Class.
	/// </summary>
	[ComImport, Guid("1CDDF24A-176F-4CAF-B92E-33D970618358"), CoClass(typeof(ChilkatZip2Class))]
	public interface ChilkatZip2 : IChilkatZip2
	{
	}

	/// <summary>
	/// ComSourceInterfaces names _IChilkatZip2Events as this class's outgoing interface. The string
	/// is a null-separated list ended by a double null and holds the interface's full managed name,
	/// so renaming the namespace or the interface means editing this string as well.
	/// </summary>
	[ComImport, Guid("B023D02E-E248-4A5B-ADE8-2059BDBBCFD9"), ClassInterface(ClassInterfaceType.None), ComSourceInterfaces("ChilkatZip2Lib._IChilkatZip2Events\0\0"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public class ChilkatZip2Class : IChilkatZip2, ChilkatZip2
	{
		/// <summary>
		/// These members forward to the COM object exactly as ChilkatZipEntry2Class's members do.
		/// They must stay in step with IChilkatZip2's signatures and DispIds.
		/// </summary>
		[DispId(1)]
		public virtual extern int NumEntries { [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
		[DispId(2)]
		public virtual extern string LastErrorText { [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
		[DispId(3)]
		public virtual extern int ExeNoInterface { [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
		[DispId(4)]
		public virtual extern int AutoTemp { [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
		[DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern int UnlockComponent([In, MarshalAs(UnmanagedType.BStr)] string unlockCode);
		[DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern int NewZip([In, MarshalAs(UnmanagedType.BStr)] string zipFilename);
		[DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern int AppendOneFileOrDir([In, MarshalAs(UnmanagedType.BStr)] string fileOrDirName, [In] int saveExtraPath);
		[DispId(8), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern int WriteZip();
		[DispId(9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern int OpenZip([In, MarshalAs(UnmanagedType.BStr)] string zipFilename);
		[DispId(10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern ChilkatZipEntry2 FirstMatchingEntry([In, MarshalAs(UnmanagedType.BStr)] string pattern);
		[DispId(11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern ChilkatZipEntry2 GetEntryByIndex([In] int index);
		[DispId(12), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern int Unzip([In, MarshalAs(UnmanagedType.BStr)] string dirPath);
	}

	/// <summary>
	/// ICkStringArray
	/// </summary>
	[ComImport, Guid("4340DF8E-D7A3-4675-BE74-80077B2B3E81"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICkStringArray
	{
		/// <summary>
		/// Count is read-only. With no InterfaceType attribute, this interface is dual like the
		/// others.
		/// </summary>
		[DispId(1)]
		int Count { [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
		[DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void Append([In, MarshalAs(UnmanagedType.BStr)] string str);
		[DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void Clear();
		/// <summary>
		/// Contains and Find return 32-bit ints. Find also takes a beginIndex that is passed as an
		/// int without any managed check.
		/// </summary>
		[DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int Contains([In, MarshalAs(UnmanagedType.BStr)] string str);
		[DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void Remove([In, MarshalAs(UnmanagedType.BStr)] string str);
		/// <summary>
		/// index is sent unchanged, and the string comes back as a BSTR.
		/// </summary>
		[DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string GetString([In] int index);
		[DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string Serialize();
		[DispId(8), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void AppendSerialized([In, MarshalAs(UnmanagedType.BStr)] string encodedStr);
		/// <summary>
		/// Unique, Trim and Crlf are read-write ints, each with one DispId shared by getter and
		/// setter.
		/// </summary>
		[DispId(9)]
		int Unique { [DispId(9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [DispId(9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
		[DispId(10)]
		int Trim { [DispId(10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [DispId(10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
		[DispId(11)]
		int Crlf { [DispId(11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [DispId(11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
		[DispId(12), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void Prepend([In, MarshalAs(UnmanagedType.BStr)] string str);
		[DispId(13), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int Find([In, MarshalAs(UnmanagedType.BStr)] string str, [In] int beginIndex);
		[DispId(14), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void InsertAt([In] int index, [In, MarshalAs(UnmanagedType.BStr)] string str);
		[DispId(15), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void RemoveAt([In] int index);
		[DispId(16), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string LastString();
		[DispId(17), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string Pop();
		/// <summary>
		/// LoadFromFile, SaveToFile and SaveNthToFile pass file names as BSTRs and return 32-bit
		/// ints.
		/// </summary>
		[DispId(18), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int LoadFromFile([In, MarshalAs(UnmanagedType.BStr)] string filename);
		[DispId(19), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int SaveToFile([In, MarshalAs(UnmanagedType.BStr)] string filename);
		/// <summary>
		/// ascending is an int, not a bool.
		/// </summary>
		[DispId(20), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void Sort([In] int ascending);
		/// <summary>
		/// Union, Intersect and Subtract receive another array as an interface pointer. Passing a
		/// component-created instance hands over its underlying COM pointer, and passing null sends
		/// a null pointer.
		/// </summary>
		[DispId(21), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void Union([In, MarshalAs(UnmanagedType.Interface)] ICkStringArray array);
		[DispId(22), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void Intersect([In, MarshalAs(UnmanagedType.Interface)] ICkStringArray array);
		[DispId(23), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void Subtract([In, MarshalAs(UnmanagedType.Interface)] ICkStringArray array);
		/// <summary>
		/// Both the text and the boundary go across as separate BSTRs. Any splitting happens inside
		/// the component.
		/// </summary>
		[DispId(24), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void SplitAndAppend([In, MarshalAs(UnmanagedType.BStr)] string str, [In, MarshalAs(UnmanagedType.BStr)] string boundary);
		[DispId(25), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int SaveNthToFile([In] int index, [In, MarshalAs(UnmanagedType.BStr)] string filename);
	}
}
