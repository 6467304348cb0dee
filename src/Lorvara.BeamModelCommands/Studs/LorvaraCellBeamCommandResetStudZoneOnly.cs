using Lorvara.BeamConfigurations;
using Lorvara.BeamModelCommands.ModelCommands;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelExtensions;

namespace Lorvara.BeamModelCommands.ModelCommands.Studs {
    /// <summary>
    /// Resets only the stud zones. Current model geometry and template stud data go to the stud
    /// factory, and the parameter is ignored. Only the stud data group is refreshed.
    /// </summary>
    public class LorvaraCellBeamCommandResetStudZoneOnly : LorvaraCellBeamModelCommand {

        public static readonly string KEY = "ResetStudZoneOnly";
        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter) {
            // Templates must be set; it supplies the template stud arrangement for this template,
            // beam type, design code and annex.
            var templateStud = Templates.GetTemplateStudsArrangment(model.Template, model.ModelBeamType, model.DesignCode, model.ECAnnexType) ;
            // Unlike the spacing reset, this call also passes the span and the transverse beam
            // locations, which the factory receives as zone inputs.
            LorvaraCellBeamStudDataFactory.ResetStudZoneOnly(
                model.CellBeam.StudArrangement
                , model.Template
                , model.DesignCode
                , model.ECAnnexType
                , model.CellBeam.Span
                , model.GetTranseverBeamLocations()
                , model.GetSlabType()
                , model.Side1Perpendicular
                , model.Side2Perpendicular
                , model.FloorSide1Spacing
                , model.GetTroughSpacing()
                , templateStud
            );

            LorvaraCellBeamModelDataGroups runTasksOn = LorvaraCellBeamModelDataGroups.StudData;
            var lateInvocationTasks = new LorvaraCellBeamModelDataGroups[0];

            return new LorvaraCellBeamCommandResults(runTasksOn, lateInvocationTasks);
        }
    }
}
