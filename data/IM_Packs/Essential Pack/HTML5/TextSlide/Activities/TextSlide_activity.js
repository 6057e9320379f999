// The Text Slide activity: draws the slide's title and body in the container with the colour,
// alignment and background picture the interaction gives (a colour is stored as 0xRRGGBB).
function showTextSlide(container, values) {
  var slide = document.createElement("div");
  slide.className = "textSlide";
  slide.style.textAlign = (values["Text Alignment"] || "Left").toLowerCase();
  if (values["Background Image"]) slide.style.backgroundImage = "url('" + values["Background Image"] + "')";
  if (values["Show Title"] !== "False") {
    var title = document.createElement("h1");
    title.textContent = values["Title"] || "";
    title.style.color = (values["Title Color"] || "").replace(/^0x/, "#");
    slide.appendChild(title);
  }
  var body = document.createElement("p");
  body.textContent = values["Body"] || "";
  slide.appendChild(body);
  container.appendChild(slide);
}
