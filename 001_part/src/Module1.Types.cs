// Native types of the module, as they appear in its managed image: value types of the size that
// Module1's offsets imply (32-bit layout). Types whose size nothing implies are left empty.
using System.Runtime.InteropServices;

/// <summary>
/// Size on an otherwise empty sequential struct fixes sizeof and the storage that a local, array
/// element or stackalloc gets. Here that is 4 bytes, so three StringHandle values in a row span 12
/// bytes.
/// </summary>
[StructLayout(LayoutKind.Sequential, Size = 4)] internal struct StringHandle { }
[StructLayout(LayoutKind.Sequential, Size = 4)] internal struct GcRoot { }
[StructLayout(LayoutKind.Sequential, Size = 4)] internal struct IntPtrHandle { }
/// <summary>
/// Without a Size attribute an empty C# struct has sizeof 1, so this and the other unsized types
/// below are only meaningful through pointers; copying one by value would move a single byte.
/// </summary>
internal struct _s__ThrowInfo { }
internal struct _EXCEPTION_POINTERS { }
/// <summary>
/// Its one member gets value 0, so it is also what default(__enative_startup_state) and an
/// unassigned static field of this type hold.
/// </summary>
internal enum __enative_startup_state { __native_startup_state_uninitialized }

namespace CrtImplementationDetails
{
    /// <summary>
    /// This 4-byte size is the storage that ado's pThis must address.
    /// </summary>
    [StructLayout(LayoutKind.Sequential, Size = 4)] internal struct LanguageSupport { }
    /// <summary>
    /// Size = 1 matches what an empty struct gets anyway, so here the attribute leaves sizeof
    /// unchanged.
    /// </summary>
    [StructLayout(LayoutKind.Sequential, Size = 1)] internal struct ThisModule { }
    /// <summary>
    /// The nested enum's only member, NotStarted, has value 0 and is its default.
    /// </summary>
    [StructLayout(LayoutKind.Sequential, Size = 1)] internal struct Progress { internal enum State { NotStarted } }
}

namespace DoxEngine
{
    /// <summary>
    /// sizeof(HtmlWriter) is 20, the storage HtmlWriterConstruct receives as pThis.
    /// </summary>
    [StructLayout(LayoutKind.Sequential, Size = 20)] internal struct HtmlWriter { }
    /// <summary>
    /// sizeof(RtfReader) is 32, the storage RtfReaderConstruct, auq and auw receive.
    /// </summary>
    [StructLayout(LayoutKind.Sequential, Size = 32)] internal struct RtfReader { }
    [StructLayout(LayoutKind.Sequential, Size = 12)] internal struct TextWriter { }
    [StructLayout(LayoutKind.Sequential, Size = 8)] internal struct RtfWriter { }
    [StructLayout(LayoutKind.Sequential, Size = 20)] internal struct Style { }
    /// <summary>
    /// sizeof(RtfStyle) is 52; the style deque functions take and return pointers to values of this
    /// size.
    /// </summary>
    [StructLayout(LayoutKind.Sequential, Size = 52)] internal struct RtfStyle { }
    [StructLayout(LayoutKind.Sequential, Size = 20)] internal struct RtfStyleStack { }
    [StructLayout(LayoutKind.Sequential, Size = 8)] internal struct RtfCommandElement { }
    [StructLayout(LayoutKind.Sequential, Size = 16)] internal struct RtfCommandVector { }
    /// <summary>
    /// sizeof(HtmlCharacterMap) is 8, the step size for pointers returned by
    /// CharacterMapAllocatorAllocate.
    /// </summary>
    [StructLayout(LayoutKind.Sequential, Size = 8)] internal struct HtmlCharacterMap { }
    [StructLayout(LayoutKind.Sequential, Size = 16)] internal struct HtmlCharacterMaps { }
    [StructLayout(LayoutKind.Sequential, Size = 16)] internal struct IntVector { }
    [StructLayout(LayoutKind.Sequential, Size = 4)] internal struct UnicodeCharacter { }
    /// <summary>
    /// Used by RtfReaderConstruct only as a pointer.
    /// </summary>
    internal struct WriterInterface { }
    internal struct ReaderInterface { }
    internal struct DoxFactory { }
    internal struct HtmlReader { }
    internal struct DestinationHandler { }
    internal struct ColorTblHandler { }
    internal struct IntblHandler { }
    /// <summary>
    /// This enum and TableType declare no members, so their only value named here is the default 0,
    /// though any int can still be cast to them.
    /// </summary>
    internal enum Justification { }
    internal enum TableType { }
    /// <summary>
    /// Declaration order gives Pagebreak 0 and Columnbreak 1, so default(BreakType) is Pagebreak.
    /// </summary>
    internal enum BreakType { Pagebreak, Columnbreak }
}

namespace std
{
    /// <summary>
    /// sizeof(String) is 28 bytes.
    /// </summary>
    [StructLayout(LayoutKind.Sequential, Size = 28)] internal struct String { }
    internal struct WideString { }
    internal struct an { }
    internal struct aw { }
    [StructLayout(LayoutKind.Sequential, Size = 12)] internal struct exception { }
    /// <summary>
    /// Both this and logic_error are 40 bytes, which equals exception's 12 plus String's 28.
    /// </summary>
    [StructLayout(LayoutKind.Sequential, Size = 40)] internal struct runtime_error { }
    [StructLayout(LayoutKind.Sequential, Size = 40)] internal struct logic_error { }
    internal struct ios_base { }
    internal struct StreamBuffer { }
    /// <summary>
    /// Only the nested sentry has a size, 8 bytes; the enclosing OutputStream stays unsized and is
    /// passed by pointer.
    /// </summary>
    internal struct OutputStream { [StructLayout(LayoutKind.Sequential, Size = 8)] internal struct sentry { } }
    internal struct Ios { }
    internal struct InputStream { }
    internal struct InputStringStream { }
    internal struct OutputStringStream { }
    /// <summary>
    /// All four vector types are 16 bytes, while their plain iterators below are 8.
    /// </summary>
    [StructLayout(LayoutKind.Sequential, Size = 16)] internal struct HandleVector { }
    [StructLayout(LayoutKind.Sequential, Size = 16)] internal struct CharacterMapVector { }
    [StructLayout(LayoutKind.Sequential, Size = 16)] internal struct CommandVector { }
    [StructLayout(LayoutKind.Sequential, Size = 16)] internal struct IntVectorBase { }
    [StructLayout(LayoutKind.Sequential, Size = 8)] internal struct HandleIterator { }
    [StructLayout(LayoutKind.Sequential, Size = 8)] internal struct HandleConstIterator { }
    [StructLayout(LayoutKind.Sequential, Size = 8)] internal struct CharacterMapIterator { }
    [StructLayout(LayoutKind.Sequential, Size = 8)] internal struct CharacterMapConstIterator { }
    [StructLayout(LayoutKind.Sequential, Size = 8)] internal struct CommandIterator { }
    [StructLayout(LayoutKind.Sequential, Size = 8)] internal struct CommandConstIterator { }
    [StructLayout(LayoutKind.Sequential, Size = 8)] internal struct IntConstIterator { }
    [StructLayout(LayoutKind.Sequential, Size = 8)] internal struct IntIterator { }
    [StructLayout(LayoutKind.Sequential, Size = 8)] internal struct StringIterator { }
    [StructLayout(LayoutKind.Sequential, Size = 8)] internal struct StringConstIterator { }
    /// <summary>
    /// StyleDeque, StyleStack and RtfStyleStack all have the same 20-byte size.
    /// </summary>
    [StructLayout(LayoutKind.Sequential, Size = 20)] internal struct StyleDeque { }
    [StructLayout(LayoutKind.Sequential, Size = 20)] internal struct StyleStack { }
    /// <summary>
    /// The deque iterators are 12 bytes, larger than the 8-byte vector iterators.
    /// </summary>
    [StructLayout(LayoutKind.Sequential, Size = 12)] internal struct StyleDequeConstIterator { }
    [StructLayout(LayoutKind.Sequential, Size = 12)] internal struct StyleDequeIterator { }
    [StructLayout(LayoutKind.Sequential, Size = 12)] internal struct UncheckedStyleConstIterator { }
    [StructLayout(LayoutKind.Sequential, Size = 12)] internal struct UncheckedStyleIterator { }
    /// <summary>
    /// Each allocator is 1 byte, the same size an empty struct would get without the attribute.
    /// </summary>
    [StructLayout(LayoutKind.Sequential, Size = 1)] internal struct HandleAllocator { }
    [StructLayout(LayoutKind.Sequential, Size = 1)] internal struct bx { }
    [StructLayout(LayoutKind.Sequential, Size = 1)] internal struct CharacterMapAllocator { }
    [StructLayout(LayoutKind.Sequential, Size = 1)] internal struct dd { }
    [StructLayout(LayoutKind.Sequential, Size = 1)] internal struct CommandAllocator { }
    [StructLayout(LayoutKind.Sequential, Size = 1)] internal struct ek { }
    [StructLayout(LayoutKind.Sequential, Size = 1)] internal struct StyleAllocator { }
    [StructLayout(LayoutKind.Sequential, Size = 1)] internal struct fd { }
    [StructLayout(LayoutKind.Sequential, Size = 1)] internal struct ff { }
    [StructLayout(LayoutKind.Sequential, Size = 1)] internal struct StyleMapAllocator { }
    [StructLayout(LayoutKind.Sequential, Size = 1)] internal struct IntAllocator { }
    [StructLayout(LayoutKind.Sequential, Size = 1)] internal struct fo { }
    /// <summary>
    /// The iterator base types are each 4 bytes.
    /// </summary>
    [StructLayout(LayoutKind.Sequential, Size = 4)] internal struct HandleIteratorBase { }
    [StructLayout(LayoutKind.Sequential, Size = 4)] internal struct CharacterMapIteratorBase { }
    [StructLayout(LayoutKind.Sequential, Size = 4)] internal struct CommandIteratorBase { }
    [StructLayout(LayoutKind.Sequential, Size = 4)] internal struct StyleIteratorBase { }
    [StructLayout(LayoutKind.Sequential, Size = 4)] internal struct IntIteratorBase { }
    [StructLayout(LayoutKind.Sequential, Size = 4)] internal struct dm { }
    [StructLayout(LayoutKind.Sequential, Size = 4)] internal struct _Iterator_base { }
    [StructLayout(LayoutKind.Sequential, Size = 4)] internal struct _Container_base { }
    /// <summary>
    /// These tag types are 1 byte each, again no different from an empty struct's default size.
    /// </summary>
    [StructLayout(LayoutKind.Sequential, Size = 1)] internal struct _Different_checked_iterator_base_type_tag { }
    [StructLayout(LayoutKind.Sequential, Size = 1)] internal struct _Nonscalar_ptr_iterator_tag { }
    [StructLayout(LayoutKind.Sequential, Size = 1)] internal struct _Range_checked_iterator_tag { }
    [StructLayout(LayoutKind.Sequential, Size = 1)] internal struct _Scalar_ptr_iterator_tag { }
    [StructLayout(LayoutKind.Sequential, Size = 1)] internal struct _Unchanged_checked_iterator_base_type_tag { }
    [StructLayout(LayoutKind.Sequential, Size = 1)] internal struct _Undefined_move_tag { }
    [StructLayout(LayoutKind.Sequential, Size = 1)] internal struct forward_iterator_tag { }
    [StructLayout(LayoutKind.Sequential, Size = 1)] internal struct random_access_iterator_tag { }
}
