
0²0²0²0²20²20²600²800²Quarante voleurs
0²0²0²0²20²20²720²800²Paires sur huit paquets
0²0²0²0²20²20²600²800²Klondike par trois
0²0²0²0²20²20²600²800²Klondike en un passage
0²0²0²0²20²20²600²800²As en haut
0²0²0²0²20²20²600²800²Golf
0²0²0²0²20²20²600²800²Canfield
0²0²0²0²20²20²600²800²Araignée à quatre couleurs
0²0²0²0²20²20²600²800²Araignée à deux couleurs
0²0²0²0²20²20²720²800²Cadre des figures
0²0²0²0²20²20²600²800²FreeCell
0²0²0²0²20²20²740²800²Quatre colonnes et une de réserve
0²0²0²0²20²20²600²800²Treize par pile
0²0²0²0²20²20²600²800²Huit cellules
0²0²0²0²20²20²760²800²Six colonnes
0²0²0²0²20²20²600²800²Quatre cellules, rois seuls
0²0²0²0²20²20²600²800²Yukon
0²0²0²0²20²20²720²800²Paires sur seize paquets
0²0²0²0²20²20²600²800²Deux jeux en rangées
0²0²0²0²20²20²600²800²Deux jeux et colonne libre
0²0²0²0²20²20²600²800²Klondike, as sortis
0²0²0²0²20²20²600²800²Klondike, as sortis, par trois
0²0²0²0²20²20²600²800²Jeu du boulanger
0²0²0²0²20²20²600²800²Klondike avec redonnes
0²0²0²0²20²20²600²800²Château assiégé
0²0²0²0²20²20²600²800²Araignée à huit colonnes, une couleur
0²0²0²0²20²20²600²800²Araignée à huit colonnes, deux couleurs
0²0²0²0²20²20²600²800²Araignée à huit colonnes, quatre couleurs
0²0²0²0²20²20²600²800²Scorpion à sept colonnes de six
0²0²0²0²20²20²860²700²Pingouin
0²0²0²0²20²20²600²800²Golf circulaire avec réserve
0²0²0²0²20²20²760²800²Scorpion
0²0²0²0²20²20²600²800²Araignette
0²0²0²0²20²20²720²800²Tas par valeur
0²0²0²0²20²20²760²800²Hexagone
0²0²0²0²20²20²600²800²Réserve de douze
0²0²0²0²20²20²720²800²Monte-Carlo