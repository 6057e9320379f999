// The HTML5 player of Text Slide. The published page names the interaction's XML (xmlPath) and
// holds the container; on load the player reads the model's defaults, then the interaction's
// values over them (a <node id="..."> each), and hands them to the activity (showTextSlide).
function readTextSlideNodes(url, values, done) {
  var request = new XMLHttpRequest();
  request.open("GET", url);
  request.onload = function () {
    var nodes = request.responseXML ? request.responseXML.getElementsByTagName("node") : [];
    for (var i = 0; i < nodes.length; i++) {
      if (nodes[i].textContent !== "") values[nodes[i].getAttribute("id")] = nodes[i].textContent;
    }
    done();
  };
  request.onerror = done;
  request.send();
}

window.addEventListener("load", function () {
  var values = {};
  readTextSlideNodes("TextSlide_defaults.xml", values, function () {
    readTextSlideNodes(xmlPath, values, function () {
      showTextSlide(document.getElementById("interactionContainer"), values);
    });
  });
});
