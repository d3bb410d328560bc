using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Dravarel.MGDS;
using Xunit;

// The CAD stand-in keeps one native state per process, so the tests run one at a time.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

/// <summary>
/// The rules of the library that the program's jobs rest on, tried through the public Cad and
/// Conversation API against the CAD stand-in (stubs/cad). Each test opens its own copy of
/// test.man and closes it.
/// </summary>
public class CadTests
{
    static readonly string TempDir = Path.Combine(Path.GetTempPath(), "mgds-tests");

    /// <summary>
    /// Calls CreateDirectory every time, which does nothing if the folder exists. The file name is
    /// a new GUID in "N" form (32 hex digits), so tests never share a path. The file itself is not
    /// created.
    /// </summary>
    static string TempFile(string ext)
    {
        Directory.CreateDirectory(TempDir);
        return Path.Combine(TempDir, Guid.NewGuid().ToString("N") + ext);
    }

    static Cad.Vector V(double x, double y) => new Cad.Vector(x, y, 0);

    /// <summary>
    /// True only when the call throws CadException reporting this code under the MGDS error type.
    /// Any other exception type fails Assert.Throws first.
    /// </summary>
    static bool Raises(Action call, AppError code) =>
        Assert.Throws<Cad.CadException>(call).ErrorOccurred(AppErrorType.MGDS, code);

    static string ObjName() { Cad.GetCurObjName(out string n); return n; }

    /// <summary>
    /// Throws for an unknown mnemonic, while the one-argument GetAttVal overload returns null
    /// instead.
    /// </summary>
    static string Att(string mnem) { Cad.GetAttVal(mnem, out string v); return v; }

    /// <summary>A conversation with a fresh copy of test.man open in it.</summary>
    sealed class Drawing : IDisposable
    {
        readonly Conversation conv = new Conversation();
        public readonly string Id;

        /// <summary>
        /// The conversation must be started before any Cad call. The id of the document just opened
        /// is kept for Dispose.
        /// </summary>
        public Drawing()
        {
            conv.Start();
            string copy = TempFile(".man");
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "test.man"), copy);
            Cad.OpenFile(copy);
            Cad.DocGetCurID(out Id);
        }

        public void Dispose()
        {
            // Makes the test's document current again by its id before closing it, because the
            // test may have switched the current document, for example by opening a saved copy.
            Cad.DocFind(false, Id);
            Cad.CloseFile(Save.DoNotSave);
            conv.Dispose();
        }
    }

    [Fact]
    public void FailedCallRaisesCadExceptionWithTheRecordedCode()
    {
        using (new Drawing())
        {
            Assert.True(Raises(() => Cad.CurLayLink(99), AppError.InvalidLayLink));
            Cad.CurLayLink(1);
            Assert.True(Raises(() => Cad.CurObjLink(99), AppError.InvalidObjLink));
            Assert.True(Raises(() => Cad.CurPrimitive(1, 1, 99), AppError.InvalidPriLink));
            Cad.CurObject(1, 1);
            Assert.True(Raises(() => Att("NONE"), AppError.GetAttDataFail));
            Assert.Null(Cad.GetAttVal("NONE"));
            Cad.SelectObject();
            Cad.SelectAdd();
            Assert.True(Raises(() => Cad.RenSelection(""), AppError.InvalidObjName));
            Assert.True(Raises(() => Cad.DocFind(false, "DOC0"), AppError.CantFindDoc));
            // TempFile only makes a path, so this opens a file that does not exist.
            Assert.Throws<Cad.CadException>(() => Cad.OpenFile(TempFile(".man")));
            Cad.CurObject(2, 1);   // nothing is left over from the failures
            Assert.Equal("FS:C:45:01000mm", ObjName());
        }
    }

    [Fact]
    public void TextLongerThanTheFirstBufferComesBackWhole()
    {
        using (new Drawing())
        {
            Cad.CurObject(1, 2);
            // Four ASCII characters plus 300 wide ones give 304 characters, sized to exceed the
            // getter's first buffer.
            string name = "WIN:" + new string('窓', 300);
            Cad.CurObjName(name);
            Assert.Equal(name, ObjName());
            // 700 repeats of a four-character piece give 2800 characters.
            string value = string.Concat(Enumerable.Repeat("旧番A,", 700));
            Cad.AttVal("RDOD", value);
            Assert.Equal(value, Att("RDOD"));
        }
    }

    [Fact]
    public void ScansEndWithFalseAndNoException()
    {
        using (new Drawing())
        {
            var found = new List<string>();
            Assert.True(Cad.ObjectScanArea("E", "FS:**", -1e5, 1e5, 1e5, -1e5));
            // A do-while loop, because the scan call already made the first match current.
            // ObjectNext reports the end by returning false, not by throwing.
            do found.Add(Cad.GetCurLayLink() + "/" + ObjName()); while (Cad.ObjectNext());
            Assert.Equal(new[] { "1/FS:C:50:03000mm", "2/FS:C:45:01000mm" }, found);
            Assert.False(Cad.ObjectNext());
            Assert.False(Cad.ObjectScanArea("E", "FS:*", -1e5, 1e5, 1e5, -1e5));   // '*' stops at ':'
            Assert.False(Cad.ObjectScanArea("E", "**", 1e4, 2e4, 2e4, 1e4));       // an empty area

            Cad.CurObject(1, 1);
            int n = 0;
            // Three primitives are counted. Once the scan ends, the current primitive link reads
            // 0.
            for (bool more = Cad.PrimScan("E"); more; more = Cad.PrimNext()) n++;
            Assert.Equal(3, n);
            Assert.Equal(0, Cad.GetCurPriLink());

            // A closed square from (900,400) to (2100,1600): five points, with the first repeated
            // at the end, and the count passed first.
            Cad.SetScanPoly(5, new[] { V(900, 400), V(2100, 400), V(2100, 1600), V(900, 1600), V(900, 400) });
            Assert.True(Cad.ObjectScanPoly(ScanPoly.In, "E", "**"));
            Assert.Equal("WIN:1", ObjName());
            Assert.False(Cad.ObjectNext());
            // A two-point segment. With the On mode it finds the primitives it touches: two, the
            // first with link 1.
            Cad.SetScanPoly(2, new[] { V(1500, -10), V(1500, 100) });   // across the first strip
            Cad.CurObject(1, 1);
            Assert.True(Cad.PrimScanPoly(ScanPoly.On, "E"));
            Assert.Equal(1, Cad.GetCurPriLink());
            Assert.True(Cad.PrimNext());
            Assert.False(Cad.PrimNext());
        }
    }

    [Fact]
    public void DocFirstWithNoDocumentGivesFalse()
    {
        using (var conv = new Conversation())
        {
            conv.Start();
            while (Cad.DocFirst(out string _)) Cad.CloseFile(Save.DoNotSave);
            Assert.False(Cad.DocFirst(out string id));
            Assert.Equal("", id);
            // A call that needs a document raises RequiresDocument.
            Assert.True(Raises(() => Cad.GetCurLayLink(), AppError.RequiresDocument));
            Assert.True(Raises(() => Cad.PlotViewEx("scale=0"), AppError.PrintFailed));
        }
    }

    [Fact]
    public void AttributesRoundTripJapaneseTextOnTheObjectTheyWereSetOn()
    {
        using (new Drawing())
        {
            Cad.MnemDefLV("RDSN", AttributeType.Number, 1, 0, 8, "通り名", "");
            Cad.CurObject(1, 1);
            Cad.AttVal("RDSN", "Ａ通り");
            Cad.CurObject(2, 1);
            Cad.AttVal("RDSN", "旧番Ｂ");
            Assert.Equal("", Att("RDAI"));   // defined, but no value on this object
            Cad.CurObject(1, 1);
            Assert.Equal("Ａ通り", Att("RDSN"));

            string saved = TempFile(".man");
            // Saves, then reopens the copy, so the values below are read back from disk. The
            // reopened document is closed at the end, so Dispose finds the original one by its id.
            Cad.SaveAs(saved);
            Cad.OpenFile(saved);
            Cad.CurObject(1, 1);
            Assert.Equal("Ａ通り", Att("RDSN"));
            Assert.Equal(" 1", Att("RDAI"));
            Cad.CurObject(2, 1);
            Assert.Equal("旧番Ｂ", Att("RDSN"));
            Cad.CurPrimitive(1, 2, 2);   // the hole: a line of two half circles
            Cad.GetCurPriBulge(1, out Cad.Vector _, out double bulge);
            // Three points make the line's two segments.
            Assert.Equal(3, Cad.GetCurPriNP());
            Assert.Equal(1, bulge);
            Cad.CloseFile(Save.DoNotSave);
        }
    }

    [Fact]
    public void ConversationsNestAndSessionStartsOnce()
    {
        using (var outer = new Conversation())
        {
            outer.Start();
            // The inner conversation is started twice and stopped inside the outer one.
            using (var inner = new Conversation())
            {
                inner.Start();
                inner.Start();
                inner.Stop();
            }
            Assert.InRange(Cad.GetSessionCount(), 0, 1);
            // A session is started only when none is running, and afterwards the count must be
            // exactly 1.
            if (Cad.GetSessionCount() < 1) Cad.StartMicroGDS(StartFileType.TextFile, 30000);
            Assert.Equal(1, Cad.GetSessionCount());
            outer.Stop();
        }
    }
}
