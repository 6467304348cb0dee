/*
 * Copies a resource embedded in the assembly out to a file on disk, and supplies the load-case
 * wording for two design codes. ResLibraryClass reads the named manifest resource from its own
 * assembly and writes it to the given path. The two resource classes override the same members of
 * LorvaraCellBeamResources. Each getter either returns a fixed label or passes one code-specific
 * term to a shared CellBeamRes template through string.Format, so both wordings reuse one set of
 * templates. Callers pick a wording through the static Instance field of either class.
 */
using System;
using System.Reflection;
using System.Collections.Generic;
using System.IO;
using System.IO.IsolatedStorage;

namespace Lorvara.CellbeamResources
{
    //SDF -> superdead  DF -> dead   LF -> live  NSF -> normal snow SLF - Superlive 
    public class ResLibraryClass
    {

      
        /// <summary>
        /// Writes the client config file to ConfigPath. The resource name must match the manifest
        /// name exactly, case included, or no stream is found.
        /// </summary>
        public static void CopyRPUClientConfig(string ConfigPath)
        {
            CopyStream("Lorvara.CellbeamResources.ProgramData.LORVARA.RPU.Client.dll.config", ConfigPath);
        }

        /// <summary>
        /// Looks the resource up in the assembly that defines ResLibraryClass, not in the calling
        /// assembly, so only resources embedded in this library can be copied.
        /// </summary>
        public static void CopyStream(string resPath, string driveFilePath)
        {

            // When no resource has the name resPath, GetManifestResourceStream returns null, and
            // the CopyTo call below then throws.
            Stream StreamCopyFrom = System.Reflection.Assembly.GetAssembly(typeof(ResLibraryClass)).GetManifestResourceStream(resPath);
            // File.Create truncates an existing file at that path or makes a new one. The
            // directory must already exist.
            FileStream StreamCopyTo = File.Create(driveFilePath);

            // CopyTo reads from the resource stream's current position to its end, which here is
            // the whole resource.
            StreamCopyFrom.CopyTo(StreamCopyTo);
            // Closing flushes the written bytes to disk and releases the file so it can be opened
            // elsewhere.
            StreamCopyTo.Close();
        }
       
    }
    /// <summary>
    /// British Standard wording. Each override has a counterpart in LorvaraCellBeamECResources
    /// with the same template and a Eurocode term. Keep the two classes member for member in step.
    /// </summary>
    public class LorvaraCellBeamBSResources : LorvaraCellBeamResources 
    {
        /// <summary>
        /// A single shared instance that callers read instead of constructing their own.
        /// </summary>
        public static LorvaraCellBeamBSResources Instance = new LorvaraCellBeamBSResources();

        /// <summary>
        /// The term is inserted in lowercase as "dead" because it sits inside a help sentence. The
        /// long labels below pass capitalised forms.
        /// </summary>
        public override string LoadCombinations_DF_HelpMsg
        {
            get { return string.Format(CellBeamRes.LoadCombinations_DF_HelpMsg, "dead"); }
        }

        public override string DeadLoadLabel
        {
            get { return "Dead"; }
        }

        public override string LiveLoadLabel
        {
            get { return "Live"; }
        }

        /// <summary>
        /// SDeadLoadLabel is the compact form "SDead", while SuperDeadLoadLabel spells out "Super
        /// Dead".
        /// </summary>
        public override string SDeadLoadLabel
        {
            get { return "SDead"; }
        }

        public override string SuperDeadLoadLabel
        {
            get { return "Super Dead"; }
        }

        public override string NormalSnowLoadLabel
        {
            // str_Uniform and str_Drifted are inherited from the base class, and the snow labels
            // append " Snow" to them.
            get { return str_Uniform + " Snow"; }
        }

        public override string ExceptionalSnowLoadLabel
        {
            get { return str_Drifted + " Snow"; }
        }

        /// <summary>
        /// The superdead help reuses the word "dead", the same as the dead-load help. Only the
        /// template differs.
        /// </summary>
        public override string LoadCombinations_SDF_HelpMsg
        {
            get { return string.Format(CellBeamRes.LoadCombinations_SDF_HelpMsg, "dead"); }
        }

        /// <summary>
        /// Both snow help messages share the one template LoadCombinations_SF_HelpMsg and differ
        /// only in the inserted word, which ToLower lowercases under the current culture.
        /// </summary>
        public override string LoadCombinations_NSF_HelpMsg
        {
            get { return string.Format(CellBeamRes.LoadCombinations_SF_HelpMsg, str_Uniform.ToLower()); }
        }

        public override string LoadCombinations_ESF_HelpMsg
        {
            get { return string.Format(CellBeamRes.LoadCombinations_SF_HelpMsg, str_Drifted.ToLower()); }
        }

        public override string LoadCombinations_Short_DF
        {
            get { return string.Format(CellBeamRes.LoadCombinations_Short_DF, "DF"); }
        }

        public override string LoadCombinations_Short_LF
        {
            get { return string.Format(CellBeamRes.LoadCombinations_Short_LF, "LF"); }
        }

        public override string LoadCombinations_Short_SDF
        {
            get { return string.Format(CellBeamRes.LoadCombinations_Short_SDF, "SDF"); }
        }

        /// <summary>
        /// Normal snow passes an empty string, so the template's placeholder is filled with
        /// nothing. Drifted snow below passes "D", and the Eurocode class does the same with "" and
        /// "Exc".
        /// </summary>
        public override string LoadCombinations_Short_NSF
        {
            get { return string.Format(CellBeamRes.LoadCombinations_Short_SF, ""); }
        }

        public override string LoadCombinations_Short_ESF
        {
            get { return string.Format(CellBeamRes.LoadCombinations_Short_SF, "D"); }
        }

        /// <summary>
        /// "SuperDead" is written without a space, unlike SuperDeadLoadLabel.
        /// </summary>
        public override string LoadCombinations_Long_SDF
        {
            get { return string.Format(CellBeamRes.LoadCombinations_Long_SDF, "SuperDead"); }
        }

        /// <summary>
        /// The long snow labels pass str_Uniform and str_Drifted without ToLower, so they keep
        /// their inherited case.
        /// </summary>
        public override string LoadCombinations_Long_NSF
        {
            get { return string.Format(CellBeamRes.LoadCombinations_Long_SF, str_Uniform); }
        }

        public override string LoadCombinations_Long_ESF
        {
            get { return string.Format(CellBeamRes.LoadCombinations_Long_SF, str_Drifted); }
        }

        public override string LoadCombinations_Long_DF
        {
            get { return string.Format(CellBeamRes.LoadCombinations_Long_DF, "Dead"); }
        }

        public override string LoadCombinations_Long_LF
        {
            get { return string.Format(CellBeamRes.LoadCombinations_Long_LF, "Live"); }
        }

        public override string LoadCombination_DF_ToolTip
        {
            get { return string.Format(CellBeamRes.LoadCombination_DF_ToolTip, "dead"); }
        }

        public override string LoadCombination_LF_ToolTip
        {
            get { return string.Format(CellBeamRes.LoadCombination_LF_ToolTip, "live"); }
        }

        /// <summary>
        /// The superdead tooltip also uses "dead", so it differs from the dead-load tooltip only
        /// through its template.
        /// </summary>
        public override string LoadCombination_SDF_ToolTip
        {
            get { return string.Format(CellBeamRes.LoadCombination_SDF_ToolTip, "dead"); }
        }

    }

    /// <summary>
    /// Eurocode wording: dead becomes permanent, live becomes imposed, and snow is normal or
    /// exceptional instead of uniform or drifted, using the inherited str_Normal and
    /// str_Exceptional.
    /// </summary>
    public class LorvaraCellBeamECResources : LorvaraCellBeamResources 
    {
        /// <summary>
        /// Shared instance, the counterpart of LorvaraCellBeamBSResources.Instance.
        /// </summary>
        public static LorvaraCellBeamECResources Instance = new LorvaraCellBeamECResources();

        public override string LoadCombinations_DF_HelpMsg
        {
            get { return string.Format(CellBeamRes.LoadCombinations_DF_HelpMsg, "permanent"); }
        }

        public override string DeadLoadLabel
        {
            get { return "Permanent"; }
        }

        public override string LiveLoadLabel
        {
            get { return "Imposed"; }
        }

        public override string SDeadLoadLabel
        {
            get { return "SuperPerm"; }
        }

        public override string SuperDeadLoadLabel
        {
            get { return "Super Permanent"; }
        }

        public override string NormalSnowLoadLabel
        {
            get { return str_Normal + " Snow"; }
        }

        public override string ExceptionalSnowLoadLabel
        {
            get { return str_Exceptional + " Snow"; }
        }

        public override string LoadCombinations_SDF_HelpMsg
        {
            get { return string.Format(CellBeamRes.LoadCombinations_SDF_HelpMsg, "permanent"); }
        }

        public override string LoadCombinations_NSF_HelpMsg
        {
            get { return string.Format(CellBeamRes.LoadCombinations_SF_HelpMsg, str_Normal.ToLower()); }
        }

        public override string LoadCombinations_ESF_HelpMsg
        {
            get { return string.Format(CellBeamRes.LoadCombinations_SF_HelpMsg, str_Exceptional.ToLower()); }
        }

        public override string LoadCombinations_Short_DF
        {
            get { return string.Format(CellBeamRes.LoadCombinations_Short_DF, "Perm"); }
        }

        public override string LoadCombinations_Short_LF
        {
            get { return string.Format(CellBeamRes.LoadCombinations_Short_LF, "Imp"); }
        }

        /// <summary>
        /// The short superdead form "Super Perm" contains a space, while the BS short form "SDF" is
        /// a bare code.
        /// </summary>
        public override string LoadCombinations_Short_SDF
        {
            get { return string.Format(CellBeamRes.LoadCombinations_Short_SDF, "Super Perm"); }
        }

        public override string LoadCombinations_Short_NSF
        {
            get { return string.Format(CellBeamRes.LoadCombinations_Short_SF, ""); }
        }

        public override string LoadCombinations_Short_ESF
        {
            // "Exc" marks exceptional snow in the short form, whereas normal snow above passes an
            // empty string.
            get { return string.Format(CellBeamRes.LoadCombinations_Short_SF, "Exc"); }
        }

        public override string LoadCombinations_Long_SDF
        {
            get { return string.Format(CellBeamRes.LoadCombinations_Long_SDF, "SuperPermanent"); }
        }

        public override string LoadCombinations_Long_NSF
        {
            get { return string.Format(CellBeamRes.LoadCombinations_Long_SF, str_Normal); }
        }

        public override string LoadCombinations_Long_ESF
        {
            get { return string.Format(CellBeamRes.LoadCombinations_Long_SF, str_Exceptional); }
        }

        public override string LoadCombinations_Long_DF
        {
            get { return string.Format(CellBeamRes.LoadCombinations_Long_DF, "Permanent"); }
        }

        public override string LoadCombinations_Long_LF
        {
            get { return string.Format(CellBeamRes.LoadCombinations_Long_LF, "Imposed"); }
        }

        /// <summary>
        /// The tooltips use lowercase terms. The superdead tooltip reuses "permanent", just as the
        /// BS one reuses "dead".
        /// </summary>
        public override string LoadCombination_DF_ToolTip
        {
            get { return string.Format(CellBeamRes.LoadCombination_DF_ToolTip, "permanent"); }
        }

        public override string LoadCombination_LF_ToolTip
        {
            get { return string.Format(CellBeamRes.LoadCombination_LF_ToolTip, "imposed"); }
        }

        public override string LoadCombination_SDF_ToolTip
        {
            get { return string.Format(CellBeamRes.LoadCombination_SDF_ToolTip, "permanent"); }
        }

    }

}
