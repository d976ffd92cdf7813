using System;
using System.Collections;
using System.Runtime.InteropServices;
using System.Text;
using CalleVo.RESULTS;

namespace CXML
{
    /// <summary>
    /// Builds and reads the XML messages the parts exchange: a hash becomes one element per entry,
    /// values URL-encoded, wrapped by AssembleXML into TYPE/MAIN (and HEADER, ERROR) sections.
    /// </summary>
    public static class MXML
    {
        public static string XML_TOP = "<?xml version=\"1.0\" encoding=\"UTF-8\" ?>\r\n";

        /// <summary>
        /// Entries whose key or value is blank are left out; only values are encoded.
        /// </summary>
        public static string BuildXML(ref Hashtable data_hash, string tag_name = "")
        {
            StringBuilder xml_string = new StringBuilder();
            if (data_hash == null) return xml_string.ToString();
            if (tag_name != "") xml_string.Append("<" + tag_name + ">\r\n");
            foreach (DictionaryEntry param in data_hash)
            {
                string value = Convert.ToString(param.Value);
                string key = Convert.ToString(param.Key);
                if (value.Trim() != "" && key.Trim() != "")
                {
                    xml_string.Append("<" + key.Trim() + ">");
                    xml_string.Append(URLEncode(value));
                    xml_string.Append("</" + key.Trim() + ">\r\n");
                }
            }
            if (tag_name != "") xml_string.Append("</" + tag_name + ">");
            return xml_string.ToString();
        }

        /// <summary>
        /// Makes a complete message from its parts; the header and error text go in as they are.
        /// </summary>
        public static string AssembleXML(string xml_type, ref string xml_main,
            [Optional, DefaultParameterValue("")] ref string xml_header,
            [Optional, DefaultParameterValue("")] ref string xml_error)
        {
            StringBuilder xml_string = new StringBuilder();
            xml_string.Append(XML_TOP);
            xml_string.Append("<" + xml_type + ">\r\n");
            xml_string.Append("<MAIN>\r\n");
            xml_string.Append(xml_main + "\r\n");
            xml_string.Append("</MAIN>\r\n");
            if (!string.IsNullOrEmpty(xml_header)) xml_string.Append("<HEADER>" + xml_header + "</HEADER>\r\n");
            if (!string.IsNullOrEmpty(xml_error)) xml_string.Append("<ERROR>" + xml_error + "</ERROR>");
            xml_string.Append("</" + xml_type + ">\r\n");
            return xml_string.ToString();
        }

        /// <summary>
        /// Changes %, control characters, ", symbols, characters past 122 and the markup characters
        /// to %XX codes.
        /// </summary>
        public static string URLEncode(string out_string)
        {
            if (out_string == null) return out_string;
            out_string = out_string.Replace("\0", "");
            out_string = DoCode(out_string, '%');
            for (int i = 1; i <= 31; i++) out_string = DoCode(out_string, i);
            out_string = DoCode(out_string, '"');
            for (int i = 91; i <= 96; i++) out_string = DoCode(out_string, i);
            for (int i = 123; i <= 255; i++) out_string = DoCode(out_string, i);
            out_string = DoCode(out_string, '&');
            out_string = DoCode(out_string, '\'');
            out_string = DoCode(out_string, '<');
            out_string = DoCode(out_string, '>');
            return out_string;
        }

        private static string DoCode(string in_string, int char_code)
        {
            return in_string.Replace(((char)char_code).ToString(), "%" + char_code.ToString("X2"));
        }

        /// <summary>
        /// Turns the %XX codes URLEncode writes back into characters; percent comes last.
        /// </summary>
        public static string URLDecode(string out_string)
        {
            if (out_string == null) return out_string;
            out_string = out_string.Replace("\0", "");
            for (int i = 1; i <= 32; i++) out_string = DoDecode(out_string, i);
            for (int i = 91; i <= 96; i++) out_string = DoDecode(out_string, i);
            for (int i = 123; i <= 255; i++) out_string = DoDecode(out_string, i);
            foreach (int code in new int[] { 34, 38, 39, 60, 62, 37 }) out_string = DoDecode(out_string, code);
            return out_string;
        }

        private static string DoDecode(string in_string, int code)
        {
            return in_string.Replace("%" + code.ToString("X2"), ((char)code).ToString());
        }

        /// <summary>
        /// Loads the values of one section of the message (or of its sub_section) into data_hash.
        /// </summary>
        public static result_struct XML2Hash(string xml_data, ref Hashtable data_hash, string section, string sub_section = "")
        {
            CXML my_xml = new CXML();
            result_struct result = my_xml.SetXML(xml_data);
            if (result.code != RESULT_CODES.RES_OK) return result;
            return my_xml.XML2Hash(ref data_hash, section, sub_section);
        }
    }
}
