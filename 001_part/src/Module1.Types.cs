// Native types of the module, as they appear in its managed image: value types of the size that
// Module1's offsets imply (32-bit layout). Types whose size nothing implies are left empty.
using System.Runtime.InteropServices;

[StructLayout(LayoutKind.Sequential, Size = 4)] internal struct StringHandle { }
[StructLayout(LayoutKind.Sequential, Size = 4)] internal struct GcRoot { }
[StructLayout(LayoutKind.Sequential, Size = 4)] internal struct IntPtrHandle { }
internal struct _s__ThrowInfo { }
internal struct _EXCEPTION_POINTERS { }
internal enum __enative_startup_state { __native_startup_state_uninitialized }

namespace b
{
    [StructLayout(LayoutKind.Sequential, Size = 4)] internal struct LanguageSupport { }
    [StructLayout(LayoutKind.Sequential, Size = 1)] internal struct ThisModule { }
    [StructLayout(LayoutKind.Sequential, Size = 1)] internal struct Progress { internal enum State { NotStarted } }
}

namespace DoxEngine
{
    [StructLayout(LayoutKind.Sequential, Size = 20)] internal struct HtmlWriter { }
    [StructLayout(LayoutKind.Sequential, Size = 32)] internal struct RtfReader { }
    [StructLayout(LayoutKind.Sequential, Size = 12)] internal struct TextWriter { }
    [StructLayout(LayoutKind.Sequential, Size = 8)] internal struct RtfWriter { }
    [StructLayout(LayoutKind.Sequential, Size = 20)] internal struct Style { }
    [StructLayout(LayoutKind.Sequential, Size = 52)] internal struct RtfStyle { }
    [StructLayout(LayoutKind.Sequential, Size = 20)] internal struct RtfStyleStack { }
    [StructLayout(LayoutKind.Sequential, Size = 8)] internal struct RtfCommandElement { }
    [StructLayout(LayoutKind.Sequential, Size = 16)] internal struct RtfCommandVector { }
    [StructLayout(LayoutKind.Sequential, Size = 8)] internal struct HtmlCharacterMap { }
    [StructLayout(LayoutKind.Sequential, Size = 16)] internal struct HtmlCharacterMaps { }
    [StructLayout(LayoutKind.Sequential, Size = 16)] internal struct IntVector { }
    [StructLayout(LayoutKind.Sequential, Size = 4)] internal struct UnicodeCharacter { }
    internal struct WriterInterface { }
    internal struct ReaderInterface { }
    internal struct DoxFactory { }
    internal struct HtmlReader { }
    internal struct DestinationHandler { }
    internal struct ColorTblHandler { }
    internal struct IntblHandler { }
    internal enum Justification { }
    internal enum TableType { }
    internal enum BreakType { Pagebreak, Columnbreak }
}

namespace std
{
    [StructLayout(LayoutKind.Sequential, Size = 28)] internal struct String { }
    internal struct WideString { }
    internal struct an { }
    internal struct aw { }
    [StructLayout(LayoutKind.Sequential, Size = 12)] internal struct exception { }
    [StructLayout(LayoutKind.Sequential, Size = 40)] internal struct runtime_error { }
    [StructLayout(LayoutKind.Sequential, Size = 40)] internal struct logic_error { }
    internal struct ios_base { }
    internal struct StreamBuffer { }
    internal struct OutputStream { [StructLayout(LayoutKind.Sequential, Size = 8)] internal struct sentry { } }
    internal struct Ios { }
    internal struct InputStream { }
    internal struct InputStringStream { }
    internal struct OutputStringStream { }
    [StructLayout(LayoutKind.Sequential, Size = 16)] internal struct bg { }
    [StructLayout(LayoutKind.Sequential, Size = 16)] internal struct da { }
    [StructLayout(LayoutKind.Sequential, Size = 16)] internal struct eh { }
    [StructLayout(LayoutKind.Sequential, Size = 16)] internal struct fl { }
    [StructLayout(LayoutKind.Sequential, Size = 8)] internal struct bh { }
    [StructLayout(LayoutKind.Sequential, Size = 8)] internal struct bs { }
    [StructLayout(LayoutKind.Sequential, Size = 8)] internal struct cz { }
    [StructLayout(LayoutKind.Sequential, Size = 8)] internal struct de { }
    [StructLayout(LayoutKind.Sequential, Size = 8)] internal struct eg { }
    [StructLayout(LayoutKind.Sequential, Size = 8)] internal struct ef { }
    [StructLayout(LayoutKind.Sequential, Size = 8)] internal struct fj { }
    [StructLayout(LayoutKind.Sequential, Size = 8)] internal struct fk { }
    [StructLayout(LayoutKind.Sequential, Size = 8)] internal struct StringIterator { }
    [StructLayout(LayoutKind.Sequential, Size = 8)] internal struct StringConstIterator { }
    [StructLayout(LayoutKind.Sequential, Size = 20)] internal struct ex { }
    [StructLayout(LayoutKind.Sequential, Size = 20)] internal struct ew { }
    [StructLayout(LayoutKind.Sequential, Size = 12)] internal struct fb { }
    [StructLayout(LayoutKind.Sequential, Size = 12)] internal struct fc { }
    [StructLayout(LayoutKind.Sequential, Size = 12)] internal struct fh { }
    [StructLayout(LayoutKind.Sequential, Size = 12)] internal struct fi { }
    [StructLayout(LayoutKind.Sequential, Size = 1)] internal struct bt { }
    [StructLayout(LayoutKind.Sequential, Size = 1)] internal struct bx { }
    [StructLayout(LayoutKind.Sequential, Size = 1)] internal struct db { }
    [StructLayout(LayoutKind.Sequential, Size = 1)] internal struct dd { }
    [StructLayout(LayoutKind.Sequential, Size = 1)] internal struct ei { }
    [StructLayout(LayoutKind.Sequential, Size = 1)] internal struct ek { }
    [StructLayout(LayoutKind.Sequential, Size = 1)] internal struct ey { }
    [StructLayout(LayoutKind.Sequential, Size = 1)] internal struct fd { }
    [StructLayout(LayoutKind.Sequential, Size = 1)] internal struct ff { }
    [StructLayout(LayoutKind.Sequential, Size = 1)] internal struct fg { }
    [StructLayout(LayoutKind.Sequential, Size = 1)] internal struct fm { }
    [StructLayout(LayoutKind.Sequential, Size = 1)] internal struct fo { }
    [StructLayout(LayoutKind.Sequential, Size = 4)] internal struct bz { }
    [StructLayout(LayoutKind.Sequential, Size = 4)] internal struct df { }
    [StructLayout(LayoutKind.Sequential, Size = 4)] internal struct eu { }
    [StructLayout(LayoutKind.Sequential, Size = 4)] internal struct fe { }
    [StructLayout(LayoutKind.Sequential, Size = 4)] internal struct fp { }
    [StructLayout(LayoutKind.Sequential, Size = 4)] internal struct dm { }
    [StructLayout(LayoutKind.Sequential, Size = 4)] internal struct _Iterator_base { }
    [StructLayout(LayoutKind.Sequential, Size = 4)] internal struct _Container_base { }
    [StructLayout(LayoutKind.Sequential, Size = 1)] internal struct _Different_checked_iterator_base_type_tag { }
    [StructLayout(LayoutKind.Sequential, Size = 1)] internal struct _Nonscalar_ptr_iterator_tag { }
    [StructLayout(LayoutKind.Sequential, Size = 1)] internal struct _Range_checked_iterator_tag { }
    [StructLayout(LayoutKind.Sequential, Size = 1)] internal struct _Scalar_ptr_iterator_tag { }
    [StructLayout(LayoutKind.Sequential, Size = 1)] internal struct _Unchanged_checked_iterator_base_type_tag { }
    [StructLayout(LayoutKind.Sequential, Size = 1)] internal struct _Undefined_move_tag { }
    [StructLayout(LayoutKind.Sequential, Size = 1)] internal struct forward_iterator_tag { }
    [StructLayout(LayoutKind.Sequential, Size = 1)] internal struct random_access_iterator_tag { }
}
