/*
 * Serves the catalogue of standard steel decks from data resources embedded in this assembly, and
 * translates deck names and ids to and from the CBX/FENVAVIA deck list. The catalogue lives in one
 * static list. The catalogue lookups fill it on first use through BuildDecks_new, which joins
 * DecksData.xml rows to DeckProfiles.xml profiles and adds one entry per listed sheet thickness.
 * The name and id translators read a separate comma-separated resource through a stream cached in
 * a static field, and rewind it on each call. They rename decks through a fixed pair list before
 * or after matching. BuildDecks and AddDeck build the same list from a CSV resource, and
 * ExportAsXML and Compare write out or check a loaded list.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Xml.Linq;
using Lorvara.BeamDataTemplates;
using Lorvara.Core.Enums;
using Lorvara.Core.Exceptions;

namespace Lorvara.ProductDataResources
{
    /// <summary>
    /// All members are static, so the class keeps no per-instance state.
    /// </summary>
    public sealed class LorvaraCellBeamStandardDeckResourceManager
    {
        /// <summary>
        /// Public ids (DecksData.xml Id) of the decks the default templates start from.
        /// </summary>
        public static class LorvaraCellBeamPublicDeckType
        {
            public const int CB210 = 3;
            public const int CB805max = 10;
            public const int FENVAVIA_2in22 = 6;
        }

        /// <summary>
        /// Shared cache of the loaded catalogue, with one entry per deck and sheet thickness. An
        /// empty list means not loaded, so a load that yields no entries is retried on each lookup.
        /// </summary>
        private static readonly List<LorvaraCellBeamSteelDeckResourceData> m_Decks =
            new List<LorvaraCellBeamSteelDeckResourceData>();

        /// <summary>
        /// Returns the first entry whose PublicId matches, or null. A deck with several thicknesses
        /// has several entries with the same PublicId, so the one returned is the first thickness
        /// listed in its profile's ThkWeight.
        /// </summary>
        public static LorvaraCellBeamSteelDeckResourceData GetPublicDeck(int id)
        {
            if (m_Decks.Count == 0) BuildDecks_new();
            foreach (var deck in m_Decks)
            {
                if (deck.PublicId == id) return deck;
            }

            return null;
        }

        /// <summary>
        /// Maps a public id to the profile DeckId; for example, CB210 looks up public id 3. An id
        /// with no entry makes GetPublicDeck return null, and the member access then throws
        /// NullReferenceException.
        /// </summary>
        public static int GetDeckId(int publicId)
        {
            return GetPublicDeck(publicId).DeckId;
        }

        /// <summary>
        /// Does not load the catalogue, so it returns false until another lookup has filled
        /// m_Decks.
        /// </summary>
        public static bool Contains(LorvaraCellBeamSteelDeckResourceData deck)
        {
            return m_Decks.Contains(deck);
        }

        /// <summary>
        /// Returns a new array over the cached entries. Callers cannot add or remove catalogue
        /// entries, but the entries are the shared cached objects, so changing their properties
        /// changes them for every later lookup.
        /// </summary>
        public static LorvaraCellBeamSteelDeckResourceData[] GetDecks()
        {
            if (m_Decks.Count == 0) BuildDecks_new();
            return m_Decks.ToArray();
        }

        /// <summary>
        /// Matches name and country exactly and case-sensitively. It returns the first entry in
        /// load order, which is the first thickness of the first matching deck, or null when none
        /// match.
        /// </summary>
        public static LorvaraCellBeamSteelDeckResourceData GetStandardDeckByName(LorvaraCountry country, string name)
        {
            var decks = GetDecks();
            for (int i = 0; i < decks.Length; i++)
            {
                var dcountry = decks[i].Country;
                if (decks[i].Name == name && dcountry == country)
                {
                    return decks[i];
                }
            }

            return null;
        }

        /// <summary>
        /// Works like the two-argument overload but also requires the sheet thickness to be exactly
        /// equal. Example: with entries of thickness 0.9 and 1.2, thk 1.2 returns the second and
        /// thk 1.0 returns null.
        /// </summary>
        public static LorvaraCellBeamSteelDeckResourceData GetStandardDeckByName(LorvaraCountry country, string name, double thk)
        {
            var decks = GetDecks();
            for (int i = 0; i < decks.Length; i++)
            {
                var dcountry = decks[i].Country;
                var dname = decks[i].Name;
                var dthk = decks[i].SheetThickness;
                if (dname == name
                    && dcountry == country
                    && dthk == thk)
                {
                    return decks[i];
                }
            }

            return null;
        }

        public static LorvaraCellBeamSteelDeckResourceData GetFirstStandardDeckByCountry(LorvaraCountry country)
        {
            // OrderBy is a stable sort, so the result is the country's entry with the lowest
            // CountryId, and among equal CountryIds the one loaded first.
            var StDecks = GetDecks().OrderBy(x => x.CountryId).ToArray();
            for (var i = 0; i < StDecks.Length; i++)
            {
                if (StDecks[i].Country == country) return StDecks[i];
            }

            return null;
        }

        /// <summary>
        /// Collects every thickness of the entries with that name and country, in load order; an
        /// unknown name or country gives an empty array.
        /// </summary>
        public static double[] GetStandardDeckThkList(LorvaraCountry country, string name)
        {
            var decks = GetDecks();
            List<double> thks = new List<double>();
            for (int i = 0; i < decks.Length; i++)
            {
                var dcountry = decks[i].Country;
                if (decks[i].Name == name && dcountry == country)
                {
                    thks.Add(decks[i].SheetThickness);
                }
            }

            return thks.ToArray();
        }

        public static string[] GetStandardDeckNameList(LorvaraCountry country, LorvaraCellBeamSingleBeamModelType modelBeamType,
            LorvaraDesignCodeType designCode)
        {
            // Names come from the list sorted by CountryId and are kept in first-seen order.
            // Duplicates are dropped, since each thickness entry repeats its deck's name.
            var decks = GetDecks().OrderBy(x => x.CountryId).ToArray();
            var names = new List<string>();
            for (int i = 0; i < decks.Length; i++)
            {
                var dcountry = decks[i].Country;
                var name = decks[i].Name;
                // Only CELLBEAM and USFLOORBEAM can select decks: CELLBEAM checks
                // AvailableForCellbeam and USFLOORBEAM checks AvailableForFENVAVIA. Any other
                // model type leaves this false for every deck, and the result is empty.
                var forModelBeam = (modelBeamType == LorvaraCellBeamSingleBeamModelType.CELLBEAM &&
                                    decks[i].AvailableForCellbeam)
                                   || (modelBeamType == LorvaraCellBeamSingleBeamModelType.USFLOORBEAM &&
                                       decks[i].AvailableForFENVAVIA);
                // Likewise only BS and EC select decks, each through its own flag; any other
                // design code gives an empty result.
                var fordesigncode = (designCode == LorvaraDesignCodeType.BS && decks[i].AvailableForBS) ||
                                    (designCode == LorvaraDesignCodeType.EC && decks[i].AvailableForEC);
                if (!names.Contains(name) && dcountry == country && forModelBeam && fordesigncode)
                {
                    names.Add(name);
                }
            }

            return names.ToArray();
        }

        //=======================================
        //Deck Id mapping with CBX excel list
        //=======================================
        static KeyValuePair<string, string>[] m_MappingLst = new KeyValuePair<string, string>[]
        {
            new KeyValuePair<string, string>("ComFlor 225", "SD225"),
            new KeyValuePair<string, string>("ComFlor 210", "CF210"),
            new KeyValuePair<string, string>("ComFlor 100", "CF100"),
            new KeyValuePair<string, string>("ComFlor 80", "CORUS CF80"),
            new KeyValuePair<string, string>("ComFlor 60", "CORUS CF60"),
            new KeyValuePair<string, string>("ComFlor 51", "CORUS CF51"),
            new KeyValuePair<string, string>("ComFlor 46", "CORUS CF46"),
        };
        /// <summary>
        /// Stream over the CBX/FENVAVIA resource, opened by whichever of the three reader methods
        /// runs first and shared by all of them afterwards. Each reader sets Position back to 0
        /// before reading.
        /// </summary>
        private static System.IO.Stream CbxDeckIdStream;

        /// <summary>
        /// Looks up the CBX/FENVAVIA id for a deck. deckName is first rewritten through m_MappingLst,
        /// and the caller sees that rewritten name even when no row matches. Returns -1 when no row
        /// matches.
        /// </summary>
        public static int GetCbxDeck_Id(bool cellbeamFile, LorvaraCountry deckcountry, ref string deckName)
        {
            // A missing resource is reported as NullReferenceException here, outside the try, so
            // it is not turned into LorvaraNativeException.
            if (CbxDeckIdStream == null) 
            {
                CbxDeckIdStream = GetStream("CBX_FENVAVIA_Data_Deck");              
                if (CbxDeckIdStream == null)
                    throw (new NullReferenceException("CBX_FENVAVIA_Data_Deck not found"));                              
            }
            try
            {
                // Each pair maps a catalogue name (Key) to its name in the CBX/FENVAVIA file
                // (Value). Matching is exact and case-sensitive, only the first matching pair
                // applies, and a name not in m_MappingLst is searched as given.
                foreach (var mstate in m_MappingLst)
                {
                    if (mstate.Key == deckName)
                    {
                        deckName = mstate.Value;
                        break;
                    }
                }            
                // Rewinds the shared stream so each call scans from the first row, whatever
                // position an earlier call left.
                CbxDeckIdStream.Position = 0;
                // Not disposed, because disposing a StreamReader also closes the underlying
                // stream, which later calls still need.
                StreamReader sr = new System.IO.StreamReader(CbxDeckIdStream);
                while (sr.Peek() >= 0)
                {
                    string line = sr.ReadLine();
                    // Each row is country,name,cellbeamId,fenvaviaId. A row with fewer than four
                    // fields throws, and that is reported as a failed file read.
                    string[] datas = line.Split(',');
                    string val0 = datas[0];
                    string val1 = datas[1];
                    string val2 = datas[2];
                    string val3 = datas[3];
                    // The country column is compared to the enum member's name, so it must be
                    // spelled exactly like that name. The first matching row wins and later
                    // duplicates are not read.
                    if (val1 == deckName && val0 == deckcountry.ToString())
                    {
                        // Column 2 holds the cellbeam-file id and column 3 the FENVAVIA-file id. A
                        // value that is not an integer is reported as a failed file read.
                        if (cellbeamFile) return int.Parse(val2);
                        else return int.Parse(val3);
                    }
                }

            }
            catch (Exception e)
            {
                throw new LorvaraNativeException("Failed to read the deck data file", true);
            }
            // Reached only after every row was read without a match.
            return -1;
        }

        /// <summary>
        /// Does the reverse of GetCbxDeck_Id. cbxName is set to the mapped name of the matching row
        /// only, so when no row matches it keeps its value and the method returns null.
        /// </summary>
        public static LorvaraCellBeamSteelDeckResourceData FindDeckUsingCBXId
            (bool cellbeamFile, LorvaraCountry importedcountry, int importedId, ref string cbxName)
        {
            // Opens and caches the stream the same way GetCbxDeck_Id does, whichever of them runs
            // first.
            if (CbxDeckIdStream == null) 
            {
                CbxDeckIdStream = GetStream("CBX_FENVAVIA_Data_Deck");               
                if (CbxDeckIdStream == null)
                    throw (new NullReferenceException("CBX_FENVAVIA_Data_Deck not found"));                              
            }
            LorvaraCellBeamSteelDeckResourceData deck = null;
            try
            {
                CbxDeckIdStream.Position = 0;
                StreamReader sr = new System.IO.StreamReader(CbxDeckIdStream);
                while (sr.Peek() >= 0)
                {
                    string line = sr.ReadLine();
                    string[] datas = line.Split(',');
                    string val0 = datas[0];
                    string val1 = datas[1];
                    string val2 = datas[2];
                    string val3 = datas[3];
                    // Turns the file's name back into the catalogue name by matching the Value of
                    // each pair, the reverse of the rewrite in GetCbxDeck_Id; names not in the
                    // list stay as read.
                    foreach (var mvalue in m_MappingLst)
                    {
                        if (mvalue.Value == val1)
                        {
                            val1 = mvalue.Key;
                            break;
                        }
                    }
                    // The id is compared as text, so the column must hold exactly
                    // importedId.ToString(): 12 matches "12" but not "012". cellbeamFile picks
                    // column 2 or column 3.
                    if (cellbeamFile && val2 == importedId.ToString() && val0 == importedcountry.ToString())
                    {
                        cbxName = val1;
                        // This call can load the catalogue, and any load failure is caught below
                        // and reported as a failed deck data read. cbxName is set even if no
                        // catalogue deck has that name, in which case deck stays null. Otherwise
                        // the first thickness entry of that name is returned.
                        deck = GetStandardDeckByName(importedcountry, cbxName);
                        break;
                    }
                    else if (!cellbeamFile && val3 == importedId.ToString() && val0 == importedcountry.ToString())
                    {
                        cbxName = val1;
                        deck = GetStandardDeckByName(importedcountry, cbxName);
                        break;
                    }
                }

            }
            catch (Exception e)
            {
                throw new LorvaraNativeException("Failed to read the deck data file", true);
            }
            return deck;
        }

        /// <summary>
        /// Returns two parallel arrays with one element per file row: countries[i] and names[i]
        /// come from the same row, with names as written in the file. A row without a comma, an
        /// empty line included, throws and is reported as a failed read.
        /// </summary>
        public static void GetCbxFENVAVIADeckDetails(out string[] names, out string[] countries)
        {
            List<string> nameslist = new List<string>();
            List<string> countrieslist = new List<string>();
            if (CbxDeckIdStream == null) 
            {
                CbxDeckIdStream = GetStream("CBX_FENVAVIA_Data_Deck");             
                if (CbxDeckIdStream == null)
                    throw (new NullReferenceException("CBX_FENVAVIA_Data_Deck not found"));                           
            }
            try
            {
                CbxDeckIdStream.Position = 0;
                StreamReader sr = new System.IO.StreamReader(CbxDeckIdStream);
                while (sr.Peek() >= 0)
                {
                    string line = sr.ReadLine();
                    string[] datas = line.Split(',');
                    countrieslist.Add(datas[0]);
                    nameslist.Add(datas[1]);
                }
            }
            catch (Exception e)
            {
                throw new LorvaraNativeException("Failed to read the deck data file", true);
            }
            names = nameslist.ToArray();
            countries = countrieslist.ToArray();
        }

        ////V8 Mapping
        public static string MapDeckNameFromV8(string V8_deckName, bool standard)
        {
            // With standard false the name is kept as given. Otherwise four fixed names become
            // their catalogue names; these four pairs are the reverse of the last four entries of
            // m_MappingLst, and any other name passes through unchanged.
            if (standard == false) return V8_deckName;
            else
            {
                if (V8_deckName == "CORUS CF80") return "ComFlor 80";
                else if (V8_deckName == "CORUS CF60") return "ComFlor 60";
                else if (V8_deckName == "CORUS CF51") return "ComFlor 51";
                else if (V8_deckName == "CORUS CF46") return "ComFlor 46";
                else return V8_deckName;
            }
        }

        /// <summary>
        /// Both resource files are loaded before the loop and outside the try, so a failure there
        /// leaves m_Decks unchanged. A DecksData.xml deck whose DeckId has no matching profile Id
        /// adds nothing and raises no error.
        /// </summary>
        private static void BuildDecks_new()
        {
            var deckprofiles = XDocument.Load(GetStream("DeckProfiles.xml"))
                .Element("DeckProfiles").Elements();
            var deckinfo = XDocument.Load(GetStream("DecksData.xml"))
                .Element("Decks").Elements();
            foreach (var deck in deckinfo)
            {
                try
                {
                    int DeckId = Convert.ToInt32(deck.Element("DeckId").Value);
                    // deckprofiles is a lazy query over the loaded document, so this scans the
                    // profile elements again for each deck. The Id text must equal
                    // DeckId.ToString() exactly, so "03" would not match 3.
                    var profile = deckprofiles.FirstOrDefault(x => x.Element("Id").Value == DeckId.ToString());
                    if (profile != null)
                    {
                        var item1 = profile.Element("ThkWeight").Value;
                        // ThkWeight is a comma-separated list of (thickness|weight) pairs, and
                        // each pair becomes its own entry sharing every other field. Example:
                        // "(0.9|10.5),(1.2|13.9)" gives thickness 0.9 with weight 10.5 and
                        // thickness 1.2 with weight 13.9. A pair without '|' throws at index 1 and
                        // aborts the whole load.
                        var val = item1.Split(',');
                        for (int i = 0; i < val.Length; i++)
                        {
                            var m_Deck = new LorvaraCellBeamSteelDeckResourceData();
                            var val10 = val[i].Replace("(", "").Replace(")", "").Split('|')[0];
                            var val11 = val[i].Replace("(", "").Replace(")", "").Split('|')[1];

                            m_Deck.PublicId = Convert.ToInt32(deck.Element("Id").Value);
                            m_Deck.DeckId = DeckId;
                            m_Deck.CountryId = Convert.ToInt32(deck.Element("CountryId").Value);
                            // The country text must exactly match a LorvaraCountry member name,
                            // or Enum.Parse throws.
                            m_Deck.Country = ((LorvaraCountry) Enum
                                .Parse(typeof(LorvaraCountry), deck.Element("Country").Value));
                            m_Deck.Name = deck.Element("Name").Value;
                            // Doubles are parsed with the invariant culture, so the files must use
                            // '.' as the decimal point whatever the machine's culture.
                            m_Deck.OverallDepthIncludingCrestStiffener =
                                Convert.ToDouble(profile.Element("OverallDepthIncludingCrestStiffener").Value,
                                    CultureInfo.InvariantCulture);
                            m_Deck.OverallDepthExcludingCrestStiffener =
                                Convert.ToDouble(profile.Element("OverallDepthExcludingCrestStiffener").Value,
                                    CultureInfo.InvariantCulture);
                            m_Deck.TroughSpacing =
                                Convert.ToDouble(profile.Element("TroughSpacing").Value, CultureInfo.InvariantCulture);
                            m_Deck.CrestWidth =
                                Convert.ToDouble(profile.Element("CrestWidth").Value, CultureInfo.InvariantCulture);
                            m_Deck.TroughWidth =
                                Convert.ToDouble(profile.Element("TroughWidth").Value, CultureInfo.InvariantCulture);
                            m_Deck.SheetThickness = Convert.ToDouble(val10, CultureInfo.InvariantCulture);
                            m_Deck.Weight = Convert.ToDouble(val11, CultureInfo.InvariantCulture);
                            m_Deck.YieldingStrength =
                                Convert.ToDouble(profile.Element("YieldingStrength").Value,
                                    CultureInfo.InvariantCulture);
                            // Convert.ToBoolean accepts only true or false text, in any letter
                            // case, and throws on anything else, including an empty element.
                            m_Deck.AvailableForCellbeam =
                                Convert.ToBoolean(deck.Element("AvailableForCellbeam").Value);
                            m_Deck.AvailableForFENVAVIA = Convert.ToBoolean(deck.Element("AvailableForFENVAVIA").Value);
                            m_Deck.AvailableForBS = Convert.ToBoolean(deck.Element("AvailableForBS").Value);
                            m_Deck.AvailableForEC = Convert.ToBoolean(deck.Element("AvailableForEC").Value);
                            m_Deck.Deep = Convert.ToBoolean(deck.Element("Deep").Value);
                            // Every entry built here is flagged as a standard deck.
                            m_Deck.Standard = true;

                            m_Decks.Add(m_Deck);
                        }
                    }
                }
                catch (Exception e)
                {
                    // The first bad deck aborts the load and clears the decks already added, so
                    // the next call loads the catalogue again instead of keeping part of it.
                    m_Decks.Clear();
                    throw (new LorvaraCellBeamAppException(
                        "Failed to process steel deck No." + deck.Element("Id").Value, e));
                }
            }
        }

        /// <summary>
        /// Builds the same list from the Data_Deck CSV resource, skipping the first line as a
        /// header. Each row has up to five thicknesses in columns 9 to 13 with their weights in
        /// columns 14 to 18, and each thickness that ValidThk accepts becomes one entry through
        /// AddDeck. Columns 19 to 21 pass as "0" when blank, and columns 22 to 24 give yield
        /// strength, construction type and design code.
        /// </summary>
        private static void BuildDecks()
        {
            Stream stream = GetStream("Data_Deck");
            try
            {
                using (System.IO.StreamReader sr = new System.IO.StreamReader(stream))
                {
                    string line = sr.ReadLine();
                    while (sr.Peek() >= 0)
                    {
                        line = sr.ReadLine();
                        string[] datas = line.Split(',');
                        string val0 = datas[0];
                        string val1 = datas[1];
                        string val2 = datas[2];
                        string val3 = datas[3];
                        string val4 = datas[4];
                        string val5 = datas[5];
                        string val6 = datas[6];
                        string val7 = datas[7];
                        string val8 = datas[8];
                        string val9 = datas[9];
                        string val10 = datas[10];
                        string val11 = datas[11];
                        string val12 = datas[12];
                        string val13 = datas[13];
                        string val14 = datas[14];
                        string val15 = datas[15];
                        string val16 = datas[16];
                        string val17 = datas[17];
                        string val18 = datas[18];
                        string val19 = (datas[19] == "" ? "0" : datas[19]);
                        string val20 = (datas[20] == "" ? "0" : datas[20]);
                        string val21 = (datas[21] == "" ? "0" : datas[21]);
                        string val22 = datas[22];
                        string val23 = datas[23];
                        string val24 = datas[24];
                        // Example: thickness columns 0.9, 1.2 and three blanks give two entries,
                        // each paired with the weight five columns to its right.
                        if (ValidThk(val9)) AddDeck(val0, val1, val2, val3, val4, val5, val6, val7, val8, val9, val14,
                            val19, val20, val21, val22, val23, val24);
                        if (ValidThk(val10)) AddDeck(val0, val1, val2, val3, val4, val5, val6, val7, val8, val10, val15,
                            val19, val20, val21, val22, val23, val24);
                        if (ValidThk(val11)) AddDeck(val0, val1, val2, val3, val4, val5, val6, val7, val8, val11, val16,
                            val19, val20, val21, val22, val23, val24);
                        if (ValidThk(val12)) AddDeck(val0, val1, val2, val3, val4, val5, val6, val7, val8, val12, val17,
                            val19, val20, val21, val22, val23, val24);
                        if (ValidThk(val13)) AddDeck(val0, val1, val2, val3, val4, val5, val6, val7, val8, val13, val18,
                            val19, val20, val21, val22, val23, val24);
                    }
                }
            }
            catch
            {
                // Any failure ends up as this exception, including an AddDeck error or a missing
                // resource that makes the StreamReader constructor throw. Entries already added
                // stay in m_Decks.
                throw new LorvaraNativeException("Failed to read the deck data file", true);
            }
        }

        /// <summary>
        /// Opens an embedded resource of the assembly that defines DummyClass, under the
        /// Lorvara.ProductDataResources.Data. prefix. GetManifestResourceStream returns null for an
        /// unknown name, and each call opens a new stream.
        /// </summary>
        private static System.IO.Stream GetStream(string name)
        {
            string ns = @"Lorvara.ProductDataResources.Data.";
            return Assembly.GetAssembly(typeof(DummyClass)).GetManifestResourceStream(ns + name);
        }

        /// <summary>
        /// Accepts only text that parses as a number above zero, so blank, non-numeric, zero or
        /// negative thickness columns are skipped rather than failing the row.
        /// </summary>
        private static bool ValidThk(string value)
        {
            double val;
            if (!double.TryParse(value, NumberStyles.Any, CultureInfo.InvariantCulture, out val)) return false;
            if (val <= 0) return false;
            return true;
        }

        /// <summary>
        /// Any conversion failure is rethrown as LorvaraCellBeamAppException naming the row's
        /// public id.
        /// </summary>
        private static void AddDeck(string id, string countryId, string country, string name, string overallDepth1,
            string overallDepth2, string troughSpacing, string crestWidth, string troughWidth, string thk,
            string weight,
            string NoTs, string TrSw, string TrDi, string defaultpy, string consType, string designCode)
        {
            try
            {
                var deck = new LorvaraCellBeamSteelDeckResourceData();
                deck.PublicId = Convert.ToInt32(id);
                deck.CountryId = Convert.ToInt32(countryId);
                deck.Country = ((LorvaraCountry)Enum.Parse(typeof(LorvaraCountry), country));
                deck.Name = name;
                deck.OverallDepthIncludingCrestStiffener = Convert.ToDouble(overallDepth1, CultureInfo.InvariantCulture);
                deck.OverallDepthExcludingCrestStiffener = Convert.ToDouble(overallDepth2, CultureInfo.InvariantCulture);
                deck.TroughSpacing = Convert.ToDouble(troughSpacing, CultureInfo.InvariantCulture);
                deck.CrestWidth = Convert.ToDouble(crestWidth, CultureInfo.InvariantCulture);
                deck.TroughWidth = Convert.ToDouble(troughWidth, CultureInfo.InvariantCulture);
                deck.SheetThickness = Convert.ToDouble(thk, CultureInfo.InvariantCulture);
                deck.Weight = Convert.ToDouble(weight, CultureInfo.InvariantCulture);
                deck.YieldingStrength = Convert.ToDouble(defaultpy, CultureInfo.InvariantCulture);

                // A construction type other than "cellbeam" or "fenvavia", including an empty one,
                // makes the deck available for both.
                if (consType == "cellbeam")
                {
                    deck.AvailableForCellbeam = true;
                    deck.AvailableForFENVAVIA = false;
                }
                else if (consType == "fenvavia")
                {
                    deck.AvailableForCellbeam = false;
                    deck.AvailableForFENVAVIA = true;
                }
                else
                {
                    deck.AvailableForCellbeam = true;
                    deck.AvailableForFENVAVIA = true;
                }

                // A designCode of exactly "BS" or "EC" restricts the deck to that code; anything
                // else, blank included, enables both.
                if (designCode == "BS")
                {
                    deck.AvailableForBS = true;
                    deck.AvailableForEC = false;
                }
                else if (designCode == "EC")
                {
                    deck.AvailableForBS = false;
                    deck.AvailableForEC = true;
                }
                else
                {
                    deck.AvailableForBS = true;
                    deck.AvailableForEC = true;
                }

                // Deep is set only for the row with public id 59; otherwise it keeps whatever
                // value the new entry was created with.
                if (deck.PublicId == 59) deck.Deep = true;

                deck.Standard = true;
                m_Decks.Add(deck);
            }
            catch (Exception e)
            {
                throw (new LorvaraCellBeamAppException("Failed to process steel deck No." + id, e));
            }
        }

        /// <summary>
        /// Writes one Deck element per entry in m_Decks, so a deck with several thicknesses appears
        /// once per thickness. It does not load the catalogue first, so before a load it saves an
        /// empty Decks element.
        /// </summary>
        private static void ExportAsXML()
        {
            string xmlPath = "C:\\Users\\jdoe\\Downloads\\deck.xml";
            var xml = new XDocument(new XElement("Decks"));
            foreach (var deck in m_Decks)
            {
                xml.Element("Decks").Add(new XElement("Deck",
                    new XElement("Id", deck.PublicId),
                    new XElement("CountryId", deck.CountryId),
                    new XElement("Country", deck.Country),
                    new XElement("Name", deck.Name),
                    new XElement("OverallDepthIncludingCrestStiffener", deck.OverallDepthIncludingCrestStiffener),
                    new XElement("OverallDepthExcludingCrestStiffener", deck.OverallDepthExcludingCrestStiffener),
                    new XElement("TroughSpacing", deck.TroughSpacing),
                    new XElement("CrestWidth", deck.CrestWidth),
                    new XElement("TroughWidth", deck.TroughWidth),
                    new XElement("SheetThickness", deck.SheetThickness),
                    new XElement("Weight", deck.Weight),
                    new XElement("YieldingStrength", deck.YieldingStrength),
                    new XElement("Deep", deck.Deep),
                    new XElement("AvailableForCellbeam", deck.AvailableForCellbeam),
                    new XElement("AvailableForFENVAVIA", deck.AvailableForFENVAVIA),
                    new XElement("AvailableForBS", deck.AvailableForBS),
                    new XElement("AvailableForEC", deck.AvailableForEC)
                ));
            }

            xml.Save(xmlPath);
        }

        /// <summary>
        /// Checks that every entry in old has a partner in newdecks with the same PublicId and
        /// SheetThickness, and the same country, dimensions, weight, strength and flags. First
        /// throws InvalidOperationException when no partner exists, and any field difference
        /// throws. Name, CountryId, DeckId and TroughWidth are not compared, and entries that exist
        /// only in newdecks are not checked.
        /// </summary>
        private static void Compare(List<LorvaraCellBeamSteelDeckResourceData> old,
            List<LorvaraCellBeamSteelDeckResourceData> newdecks)
        {
            for (int i = 0; i < old.Count; i++)
            {
                var nd = newdecks.First(x => x.PublicId == old[i].PublicId && x.SheetThickness == old[i].SheetThickness);
                if (old[i].Country != nd.Country
                    || old[i].OverallDepthIncludingCrestStiffener != nd.OverallDepthIncludingCrestStiffener
                    || old[i].OverallDepthExcludingCrestStiffener != nd.OverallDepthExcludingCrestStiffener
                    || old[i].TroughSpacing != nd.TroughSpacing
                    || old[i].CrestWidth != nd.CrestWidth
                    || old[i].SheetThickness != nd.SheetThickness
                    || old[i].Weight != nd.Weight
                    || old[i].YieldingStrength != nd.YieldingStrength
                    || old[i].Deep != nd.Deep
                    || old[i].AvailableForCellbeam != nd.AvailableForCellbeam
                    || old[i].AvailableForFENVAVIA != nd.AvailableForFENVAVIA
                    || old[i].AvailableForBS != nd.AvailableForBS
                    || old[i].AvailableForEC != nd.AvailableForEC
                )
                {
                    throw new Exception("Deck data is invalid");
                }
            }
        }
    }
}
