/*
 * Checks that a hashtable survives a round trip through MXML: BuildXML turns it into XML,
 * AssembleXML combines that with a status and empty error strings, and MXML.XML2Hash reads the
 * MAIN section back into a second table.
 */
using System.Collections;
using CalleVo;
using NUnit.Framework;

namespace CXML
{
    [TestFixture()]
    public class TestCXML
    {
        public TestCXML()
        {
        }

        [SetUp()]
        public void Init()
        {
        }

        [Test()]
        public void BuildXML_XML2Hash_AssembleXML()
        {

            Hashtable data_hash = new Hashtable();
            Hashtable big_hash = new Hashtable();
            string xml_text;
            CalleVo.RESULTS.result_struct result;
            string str_status;
            string error_string;
            string error_detail;
            // Four plain values that need no decoding, so each should come back unchanged.
            data_hash.Add("A", "Hey");
            data_hash.Add("B", "Hoo");
            data_hash.Add("C", "Boo");
            data_hash.Add("D", "Moo");
            xml_text = MXML.BuildXML(ref data_hash, "");
            str_status = "GOOD";
            error_detail = "";
            error_string = "";
            xml_text = MXML.AssembleXML(str_status, ref xml_text, ref error_detail, ref error_string);
            // Reads from MAIN, so the test holds only if the assembled reply places the built
            // values there.
            result = MXML.XML2Hash(xml_text, ref big_hash, "MAIN");
            // Only keys A to D are compared, so extra entries that the assembled reply adds to
            // big_hash do not fail the test.
            Assert.AreEqual(data_hash["A"], big_hash["A"], "Match Wrong");
            Assert.AreEqual(data_hash["B"], big_hash["B"], "Match Wrong");
            Assert.AreEqual(data_hash["C"], big_hash["C"], "Match Wrong");
            Assert.AreEqual(data_hash["D"], big_hash["D"], "Match Wrong");
        }

        [Test()]
        public void Array2XML()
        {
        }

        [Test()]
        public void HashArray2XML()
        {
        }

        [Test()]
        public void MDArray2XML()
        {
        }

        [Test()]
        public void URLEncode_URLDecode()
        {
        }

        [Test()]
        public void GetDataHash()
        {
        }

        [Test()]
        public void GetURLDataArray()
        {
        }

        [Test()]
        public void ExtractColumnHeaders()
        {
        }
    }
}
