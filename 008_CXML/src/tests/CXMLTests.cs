using System.Collections;
using CalleVo.RESULTS;
using NUnit.Framework;

namespace CXML
{
    [TestFixture()]
    public class CXMLTests
    {
        /// <summary>
        /// One reply read every way: its error fields, a table of rows by header and a plain list,
        /// each value decoded.
        /// </summary>
        [Test()]
        public void ReplyRead()
        {
            string reply = MXML.XML_TOP + "<REPLY>\r\n<MAIN>\r\n<ERROR>Name %3Cmiller%3E is taken</ERROR>\r\n"
                + "<ERROR_CODE>" + (int)RESULT_CODES.RESULT_CODE_WEBSERVICE_FAILED + "</ERROR_CODE>\r\n"
                + "<ROWS><ROW><ID>1</ID><NAME>Smith %26 Sons</NAME></ROW><ROW><NAME>Miller</NAME><EXTRA>x</EXTRA><ID>2</ID></ROW></ROWS>\r\n"
                + "<NAMES><ELEM>a%27b</ELEM><ELEM>c</ELEM></NAMES>\r\n</MAIN>\r\n</REPLY>\r\n";
            CXML reader = new CXML();
            Assert.AreEqual(RESULT_CODES.RESULT_NORMAL, reader.SetXML(reply).code);

            result_struct error = reader.CheckError();
            Assert.AreEqual(RESULT_CODES.RESULT_CODE_WEBSERVICE_FAILED, error.code);
            Assert.AreEqual("Name <miller> is taken", error.details);
            Hashtable main = new Hashtable();
            reader.XML2Hash(ref main, "MAIN");
            Assert.AreEqual("Name <miller> is taken", main["ERROR"]);

            reader.SetHeaders(new object[] { "ID", "NAME" });
            Assert.AreEqual(new object[,] { { "1", "2" }, { "Smith & Sons", "Miller" } }, reader.GetXMLMultiArray("ROWS"));
            Assert.AreEqual(new object[] { "a'b", "c" }, reader.GetXMLSingleArray("NAMES"));
            reader.SetHeaders(new object[] { "NAME" });
            Assert.AreEqual(new object[,] { { "Smith & Sons", "Miller" } }, reader.GetXMLMultiArray("ROWS"));
        }

        /// <summary>
        /// A hash built into a sub-section of MAIN comes back from that sub-section; its markup
        /// characters travel encoded.
        /// </summary>
        [Test()]
        public void HashRoundTripThroughSubSection()
        {
            string name = "<a href='x'>Smith & \"Sons\"</a> 100%";
            Hashtable user = new Hashtable();
            user["NAME"] = name;
            user["SEATS"] = "3";
            Assert.AreEqual("%3Ca href=%27x%27%3ESmith %26 %22Sons%22%3C/a%3E 100%25", MXML.URLEncode(name));
            string main = MXML.BuildXML(ref user, "USER"), header = "", error = "";
            string xml = MXML.AssembleXML("GOOD", ref main, ref header, ref error);
            Hashtable back = new Hashtable();
            Assert.AreEqual(RESULT_CODES.RES_OK, MXML.XML2Hash(xml, ref back, "MAIN", "USER").code);
            Assert.AreEqual(name, back["NAME"]);
            Assert.AreEqual("3", back["SEATS"]);
        }

        /// <summary>
        /// A reader given a new reply reads that reply: an ERROR reply passed to CheckError after
        /// an OK reply was read with XML2Hash gives its own code and text.
        /// </summary>
        [Test()]
        public void CheckErrorReadsTheNewReply()
        {
            CXML reader = new CXML();
            reader.SetXML(MXML.XML_TOP + "<REPLY><MAIN><ERROR_CODE>0</ERROR_CODE></MAIN></REPLY>");
            Hashtable main = new Hashtable();
            reader.XML2Hash(ref main, "MAIN");
            result_struct error = reader.CheckError(MXML.XML_TOP + "<REPLY><MAIN><ERROR>No user Miller</ERROR><ERROR_CODE>"
                + (int)RESULT_CODES.RESULT_CODE_WEBSERVICE_FAILED + "</ERROR_CODE></MAIN></REPLY>");
            Assert.AreEqual(RESULT_CODES.RESULT_CODE_WEBSERVICE_FAILED, error.code);
            Assert.AreEqual("No user Miller", error.details);
            error = reader.CheckError(MXML.XML_TOP + "<REPLY><HEADER><USER>ann</USER></HEADER></REPLY>");
            Assert.AreEqual(RESULT_CODES.RESULT_NORMAL, error.code);
        }

        /// <summary>
        /// A reply with ERROR text but no ERROR_CODE is an error.
        /// </summary>
        [Test()]
        public void ErrorTextWithoutCode()
        {
            result_struct error = new CXML().CheckError(MXML.XML_TOP + "<REPLY><MAIN><ERROR>No such site</ERROR></MAIN></REPLY>");
            Assert.AreEqual(RESULT_CODES.RESULT_ERROR, error.code);
            Assert.AreEqual("No such site", error.details);
        }

        /// <summary>
        /// A well-formed reply without the XML declaration is read as one with it.
        /// </summary>
        [Test()]
        public void ReplyWithoutDeclaration()
        {
            Hashtable back = new Hashtable();
            Assert.AreEqual(RESULT_CODES.RESULT_NORMAL, MXML.XML2Hash("<REPLY><MAIN><SEATS>3</SEATS></MAIN></REPLY>", ref back, "MAIN").code);
            Assert.AreEqual("3", back["SEATS"]);
        }

        /// <summary>
        /// A section that cannot be read is reported, not passed off as success: XML2Hash after a
        /// reply that is not XML, and a table asked of a reply without MAIN.
        /// </summary>
        [Test()]
        public void FailuresReported()
        {
            CXML reader = new CXML();
            reader.SetXML("Service unavailable");
            Hashtable main = new Hashtable();
            Assert.AreEqual(RESULT_CODES.RESULT_EXCEPTION, reader.XML2Hash(ref main, "MAIN").code);
            result_struct result = default(result_struct);
            reader.GetURLMultiDataArray(MXML.XML_TOP + "<REPLY><HEADER><USER>ann</USER></HEADER></REPLY>", new string[] { "ID" }, ref main, ref result, "ROWS");
            Assert.AreEqual(RESULT_CODES.RESULT_EXCEPTION, result.code);
        }
    }
}
