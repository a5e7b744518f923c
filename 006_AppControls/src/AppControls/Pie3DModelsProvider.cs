/*
 * Supplies the generic 3D model provider with the predefined pie model kinds and exposes the first
 * pentagon pie model, where First throws if none is present.
 */
namespace AppControls {
    using System.Collections.Generic;
    using System.Linq;
    using DevExpress.Xpf.Charts;
    
    public class Pie3DModelsProvider : Base3DModelsProvider<Pie3DModel> {
        public PentagonPie3DModel PredefinedPentagonPie3DModel { get { return Predefined3DModels.OfType<PentagonPie3DModel>().First(); } } 
        
        protected override IEnumerable<PredefinedElementKind> GetPredefinedKinds() {
            return Pie3DModel.GetPredefinedKinds();
        }
        
    }
}
