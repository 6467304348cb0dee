/*
 * Supplies surrogates for model analysis results that store no fields. ReadData returns the graph
 * unchanged and WriteData writes nothing, so a read leaves the instance as Instantiate created it.
 * Each of the two empty result subclasses gets a surrogate that passes the subclass type to the
 * base and creates that subclass in Instantiate. GetModel lets derived surrogates recover the
 * owning model from the reader's streaming context.
 */
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CommonData.Output;
using Lorvara.Serialization.IO;
using System;

namespace Lorvara.CellbeamSerialization.Surrogate
{
    internal class LorvaraCellBeamSingleBeamModelResultsSurrogate : LorvaraCellBeamObjectSurrogate
    {
        public LorvaraCellBeamSingleBeamModelResultsSurrogate() : base(typeof(LorvaraCellBeamModelAnalysisResults))
        {
        }
        /// <summary>
        /// Lets derived surrogates register a result subclass instead of the base results type.
        /// </summary>
        public LorvaraCellBeamSingleBeamModelResultsSurrogate(Type T) : base(T) { }
        public override object Instantiate(ILorvaraReader reader)
        {
            return new LorvaraCellBeamModelAnalysisResults();
        }
        /// <summary>
        /// Returns the streaming context object when it is a LorvaraSingleBeamModel, and null for a
        /// null reader or any other context.
        /// </summary>
        protected LorvaraSingleBeamModel GetModel(ILorvaraReader reader)
        {
            if (reader != null)
            {
                var context = reader.Context.StreamingContext.Context;
                if (context is LorvaraSingleBeamModel)
                {
                    return context as LorvaraSingleBeamModel;
                }
            }
            return null;
        }
        public override object ReadData(ILorvaraReader r, object graph)
        {
            return graph as LorvaraCellBeamModelAnalysisResults;
        }
        public override void WriteData(ILorvaraWriter w, object graph)
        {

        }

    }
    internal class LorvaraCellBeamBSSingleBeamModelCheckResults : LorvaraCellBeamModelAnalysisResults
    {
        public LorvaraCellBeamBSSingleBeamModelCheckResults()
        { }
    }

    internal class LorvaraCellBeamECingleBeamModelCheckResults : LorvaraCellBeamModelAnalysisResults
    {
        public LorvaraCellBeamECingleBeamModelCheckResults()
        { }
    }

    internal class LorvaraCellBeamBSSingleBeamModelOutputSurrogate : LorvaraCellBeamSingleBeamModelResultsSurrogate
    {
        public LorvaraCellBeamBSSingleBeamModelOutputSurrogate() : base(typeof(LorvaraCellBeamBSSingleBeamModelCheckResults))
        { }
        /// <summary>
        /// Creates the same subclass type that was passed to the base constructor.
        /// </summary>
        public override object Instantiate(ILorvaraReader reader)
        {
            return new LorvaraCellBeamBSSingleBeamModelCheckResults();
        }
    }

    internal class LorvaraCellBeamEuroSingleBeamModelResultsSurrogate : LorvaraCellBeamSingleBeamModelResultsSurrogate
    {
        public LorvaraCellBeamEuroSingleBeamModelResultsSurrogate() : base(typeof(LorvaraCellBeamECingleBeamModelCheckResults))
        { }
        public override object Instantiate(ILorvaraReader reader)
        {

            return new LorvaraCellBeamECingleBeamModelCheckResults();
        }
    }

}
